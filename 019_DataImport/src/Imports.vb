' Imports one spreadsheet row into a unit, a unit account, owner and occupant contacts, a note,
' custom field values and unit billing parameters, matching it against existing records preloaded
' into the dsUnits data set. WriteUnitContactRowWithGroup first resolves the group, then finds an
' existing unit and unit account or builds new ones, and fills them from the row. It saves in a
' fixed order: unit, occupant, owner contact, owner emails, unit account, note, contact links,
' then per-column custom fields and billing parameters. Later steps read IDs that earlier saves
' produce, so this order cannot be rearranged freely. The class-level flag bSave gates every save
' and stored-procedure call, except that bSaveEmail alone also lets owner emails be saved.
Partial Public Class Import

	''' <summary>
	''' Returns True when the row has been processed; on a failed lookup or save, or on any
	''' exception in the body, erMsg carries the reason and the result is False. iRowCount is only
	''' passed on to ValidateStartDate.
	''' </summary>
	Private Function WriteUnitContactRowWithGroup(ByRef dr As System.Data.DataRow, ByVal AccountNumberSetting As AlmeVo.Enums.AccountNumberSettings, ByVal arBasis As Integer, ByVal iClientID As Integer, ByRef dsUnits As System.Data.DataSet, ByRef erMsg As String, ByRef iRowCount As Integer) As Boolean
		Try
			Dim sql As String = ""
			Dim temp As Integer
			Dim tempSQL As String

			Dim iGroupID As Integer = 0

			' The row's GroupID is the starting point; a non-empty Group Code below overrides it
			' whenever that code resolves to a group.
			iGroupID = AlmeVo.xNullFunctions.iNull(dr("GroupID"))

			If AlmeVo.xNullFunctions.sNull(dr("Group Code")) <> "" Then
				tempSQL = "SELECT GroupID FROM Groups WHERE GroupCode = " & AlmeVo.xNullFunctions.sNull(dr("Group Code"), 1)
				temp = 0
				' A failed query aborts the row and passes erMsg back to the caller.
				If Not Globals.DT.SelectScalarInteger(tempSQL, temp, erMsg) Then Return False
				' An unknown group code falls back to the group named Orphan Units with an empty
				' code, so the unit still lands in a group.
				If temp <= 0 Then
					tempSQL = "SELECT GroupID FROM Groups WHERE GroupCode = '' AND GroupName = 'Orphan Units'"
					If Not Globals.DT.SelectScalarInteger(tempSQL, temp, erMsg) Then Return False
				End If
				' If neither lookup finds a group, the GroupID column value is kept.
				If temp > 0 Then iGroupID = temp
			End If


			Dim iUnitID As Integer = 0
			Dim u As Common_Objects.Unit = Nothing
			Dim ua As Common_Objects.UnitAccount = Nothing

			' First match pass: existing units in the resolved group with the same lot number. The
			' loop has no Exit For, so when several units match, the last one selected wins.
			For Each dataRow As System.Data.DataRow In dsUnits.Tables("ExistingUnits").Select("LotNumber = " & AlmeVo.xNullFunctions.sNull(dr("LotNumber"), 1) & " AND GroupID = " & AlmeVo.xNullFunctions.iNull(iGroupID, 1))
				If AlmeVo.xNullFunctions.sNull(dr("LotNumber")) > 0 Then
					iUnitID = AlmeVo.xNullFunctions.iNull(dataRow("UnitID"))
					u = New Common_Objects.Unit(dataRow)
				End If
			Next
			' Second pass, by street address within the group: a candidate must have the row's
			' unit number, and it is taken only if exactly one existing unit has this address, lot
			' number and unit number.
			If u Is Nothing Then
				For Each dataRow As System.Data.DataRow In dsUnits.Tables("ExistingUnits").Select("Address1 = " & AlmeVo.xNullFunctions.sNull(dr("Address1"), 1) & " AND GroupID = " & AlmeVo.xNullFunctions.iNull(iGroupID, 1))
					If AlmeVo.xNullFunctions.sNull(dataRow("UnitNumber")) = AlmeVo.xNullFunctions.sNull(dr("UnitNumber")) And AlmeVo.xNullFunctions.sNull(dataRow("LotNumber")) = AlmeVo.xNullFunctions.sNull(dataRow("LotNumber")) Then
						If dsUnits.Tables("ExistingUnits").Select("Address1 = " & AlmeVo.xNullFunctions.sNull(dr("Address1"), 1) & " AND GroupID = " & AlmeVo.xNullFunctions.iNull(iGroupID, 1) & " AND LotNumber = " & AlmeVo.xNullFunctions.sNull(dr("LotNumber"), 1) & " AND UnitNumber = " & AlmeVo.xNullFunctions.sNull(dr("UnitNumber"), 1)).Length = 1 Then
							iUnitID = AlmeVo.xNullFunctions.iNull(dataRow("UnitID"))
							u = New Common_Objects.Unit(dataRow)
							Exit For
						End If
					End If
				Next
			End If

			' Third pass loosens the rule: the unit number must still match, but only the address
			' has to be unique in the group. For example, two existing units sharing Address1 in
			' one group give no match here, and a new unit is created.
			If u Is Nothing Then
				For Each dataRow As System.Data.DataRow In dsUnits.Tables("ExistingUnits").Select("Address1 = " & AlmeVo.xNullFunctions.sNull(dr("Address1"), 1) & " AND GroupID = " & AlmeVo.xNullFunctions.iNull(iGroupID, 1))
					If AlmeVo.xNullFunctions.sNull(dataRow("UnitNumber")) = AlmeVo.xNullFunctions.sNull(dr("UnitNumber")) And AlmeVo.xNullFunctions.sNull(dataRow("LotNumber")) = AlmeVo.xNullFunctions.sNull(dataRow("LotNumber")) Then
						If dsUnits.Tables("ExistingUnits").Select("Address1 = " & AlmeVo.xNullFunctions.sNull(dr("Address1"), 1) & " AND GroupID = " & AlmeVo.xNullFunctions.iNull(iGroupID, 1)).Length = 1 Then
							iUnitID = AlmeVo.xNullFunctions.iNull(dataRow("UnitID"))
							u = New Common_Objects.Unit(dataRow)
							Exit For
						End If
					End If
				Next
			End If
			Dim iUnitAccount As Integer = 0

			' When both the import row and the existing accounts carry AccountNumber, prefer an
			' account on this unit with that number; the DateCreated DESC sort plus Exit For keeps
			' the newest one.
			If Not u Is Nothing AndAlso (dr.Table.Columns.Contains("AccountNumber") And dsUnits.Tables("ExistingUnitAccounts").Columns.Contains("AccountNumber")) Then
				For Each unitAccountRow As System.Data.DataRow In dsUnits.Tables("ExistingUnitAccounts").Select("UnitID = " & AlmeVo.xNullFunctions.iNull(iUnitID, 1) & " AND AccountNumber = " & AlmeVo.xNullFunctions.sNull(dr("AccountNumber"), 1), "DateCreated DESC")
					ua = New Common_Objects.UnitAccount(unitAccountRow)
					iUnitAccount = iUnitAccount + 1
					Exit For
				Next
			End If
			' Without an account-number match, fall back to the unit's most recently created
			' account.
			If Not u Is Nothing And ua Is Nothing Then
				For Each unitAccountRow As System.Data.DataRow In dsUnits.Tables("ExistingUnitAccounts").Select("UnitID = " & AlmeVo.xNullFunctions.iNull(iUnitID, 1), "DateCreated DESC")
					ua = New Common_Objects.UnitAccount(unitAccountRow)
					iUnitAccount = iUnitAccount + 1
					Exit For
				Next
			End If

			'-----------------
			'* Set unit data *
			'-----------------

			Dim auUnit As Common_Objects.Unit
			' An unmatched row produces a fresh unit; a matched unit is updated in place, so each
			' field below is overwritten from the row.
			If u Is Nothing Then
				auUnit = New Common_Objects.Unit
			Else
				auUnit = u
			End If

			auUnit.UnitNumber = AlmeVo.xNullFunctions.sNull(dr("UnitNumber"))
			auUnit.LotNumber = AlmeVo.xNullFunctions.sNull(dr("LotNumber"))
			auUnit.Address1 = AlmeVo.xNullFunctions.sNull(dr("Address1"))
			auUnit.Address2 = AlmeVo.xNullFunctions.sNull(dr("Address2"))
			auUnit.City = AlmeVo.xNullFunctions.sNull(dr("City"))
			auUnit.State = AlmeVo.xNullFunctions.sNull(dr("State"))
			auUnit.Zip = AlmeVo.xNullFunctions.sNull(dr("ZipCode"))
			auUnit.Country = AlmeVo.xNullFunctions.sNull(dr("Country"))
			auUnit.SQFT = AlmeVo.xNullFunctions.iNull(dr("BillableSQFT"))
			auUnit.BillingValue = AlmeVo.xNullFunctions.decNull(dr("BillingValue"))
			auUnit.ParcelNumber = AlmeVo.xNullFunctions.sNull(dr("ParcelNumber"))
			auUnit.ClientID = iClientID
			auUnit.GroupID = iGroupID

			' These columns are optional in the sheet, so an existing unit keeps its stored values
			' when the column is absent.
			If dr.Table.Columns.Contains("Block") Then auUnit.Block = AlmeVo.xNullFunctions.sNull(dr("Block"))
			If dr.Table.Columns.Contains("FilingNumber") Then auUnit.FilingNumber = AlmeVo.xNullFunctions.sNull(dr("FilingNumber"))
			If dr.Table.Columns.Contains("DistrictNumber") Then auUnit.DistrictNumber = AlmeVo.xNullFunctions.sNull(dr("DistrictNumber"))
			' The unit is saved first because the unit account, billing parameters and custom
			' fields read auUnit.UnitID.
			If bSave Then If Not auUnit.Save(erMsg) Then Return False

			'-------------------
			'* Set OWNER data *
			'-------------------
			If True Then
				'Get Contact ID for Owner
				Dim ownerContact As CommonClasses.Contact = Nothing
				Dim occupantContact As CommonClasses.Contact = Nothing
				Dim iOwnerUnitAccountContactID As Integer = 0
				Dim iOccupantUnitAccountContactID As Integer = 0

				Dim coContact As CommonClasses.Contact = Nothing
				' The account's owner rows are scanned in full; if there are several, the last one
				' wins.
				If Not ua Is Nothing Then
					For Each unitAccountContactrow As System.Data.DataRow In dsUnits.Tables("ExistingContacts").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(ua.ID, 1) & " AND IsOwner = 1")
						ownerContact = New CommonClasses.Contact(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), unitAccountContactrow)
						iOwnerUnitAccountContactID = AlmeVo.xNullFunctions.iNull(unitAccountContactrow("UnitAccountContactID"))
					Next
				End If


				' A new owner gets default mailing settings from SetDefaultMM before the row's
				' data is applied on top.
				If ownerContact Is Nothing Then
					coContact = New CommonClasses.Contact(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr))
					SetDefaultMM(coContact, AlmeVo.Enums.MMContactDefaultTypes.Owner)
				Else
					coContact = ownerContact
				End If


				' All five owner address columns blank means the owner is mailed at the unit. An
				' existing contact already flagged SameAsUnit keeps the flag even when owner
				' address columns are filled, and then the unit address is used.
				If AlmeVo.xNullFunctions.sNull(dr("OwnerAddress1")) = "" And AlmeVo.xNullFunctions.sNull(dr("OwnerAddress2")) = "" And AlmeVo.xNullFunctions.sNull(dr("OwnerCity")) = "" And AlmeVo.xNullFunctions.sNull(dr("OwnerState")) = "" And AlmeVo.xNullFunctions.sNull(dr("OwnerZip")) = "" Then coContact.SameAsUnit = True

				If coContact.SameAsUnit Then
					coContact.Address1 = AlmeVo.xNullFunctions.sNull(dr("Address1"))
					coContact.Address2 = AlmeVo.xNullFunctions.sNull(dr("Address2"))
					coContact.InCareOf = AlmeVo.xNullFunctions.sNull(dr("OwnerInCareOf"))
					'Import ( owner and occupant contact ) with SameAsUnit data takes the unit's number.
					coContact.UnitNumber = auUnit.UnitNumber
					coContact.City = AlmeVo.xNullFunctions.sNull(dr("City"))
					coContact.State = AlmeVo.xNullFunctions.sNull(dr("State"))
					coContact.ZipCode = AlmeVo.xNullFunctions.sNull(dr("ZipCode"))
					coContact.Country = AlmeVo.xNullFunctions.sNull(dr("Country"))
				Else
					coContact.Address1 = AlmeVo.xNullFunctions.sNull(dr("OwnerAddress1"))
					coContact.Address2 = AlmeVo.xNullFunctions.sNull(dr("OwnerAddress2"))
					coContact.InCareOf = AlmeVo.xNullFunctions.sNull(dr("OwnerInCareOf"))
					coContact.UnitNumber = AlmeVo.xNullFunctions.sNull(dr("OwnerUnitNumber"))
					coContact.City = AlmeVo.xNullFunctions.sNull(dr("OwnerCity"))
					coContact.State = AlmeVo.xNullFunctions.sNull(dr("OwnerState"))
					coContact.ZipCode = AlmeVo.xNullFunctions.sNull(dr("OwnerZip"))
					coContact.Country = AlmeVo.xNullFunctions.sNull(dr("OwnerCountry"))
					' A typed owner address identical to the unit's is also flagged SameAsUnit;
					' country is not part of this comparison.
					If coContact.Address1 = auUnit.Address1 And coContact.Address2 = auUnit.Address2 And coContact.City = auUnit.City And coContact.State = auUnit.State And coContact.ZipCode = auUnit.Zip Then coContact.SameAsUnit = True
				End If

				' Each column starting with OwnerPT_ supplies one phone for the first owner, its
				' type taken from the column name from index 9 on; OwnerPT2_ columns do the same
				' for the second owner from index 10. Neither prefix matches the other, so no
				' column is used twice.
				For Each dc As System.Data.DataColumn In dr.Table.Columns
					If dc.ColumnName.StartsWith("OwnerPT_") Then
						If AlmeVo.xNullFunctions.sNull(dr(dc.ColumnName)).Trim() <> "" Then
							Dim ph As New CommonClasses.Phone
							' Parse errors are ignored, and the phone is still added with whatever
							' parts were filled in.
							Try
								Globals.ParsePhoneNumber(AlmeVo.xNullFunctions.sNull(dr(dc.ColumnName)).Trim(), ph.AreaCode, ph.Number, ph.Extension)
							Catch ex As Exception

							End Try
							If AlmeVo.xNullFunctions.sNull(dr("OwnerEntity")) <> "" Then
								ph.NameOption = AlmeVo.Enums.NameOptions.Entity
							Else
								ph.NameOption = AlmeVo.Enums.NameOptions.FirstOwner
							End If
							ph.RefType = AlmeVo.Enums.ObjectTypes.Contact
							ph.RefID = coContact.ContactID
							ph.State = AlmeVo.Enums.ObjectStates.[New]
							ph.PhoneType = dc.ColumnName.Substring(9)
							ph.IsPrimary = True
							coContact.Phones.Add(ph)
						End If
					End If
					If dc.ColumnName.StartsWith("OwnerPT2_") Then
						If AlmeVo.xNullFunctions.sNull(dr(dc.ColumnName)).Trim() <> "" Then
							Dim ph As New CommonClasses.Phone
							Try
								Globals.ParsePhoneNumber(AlmeVo.xNullFunctions.sNull(dr(dc.ColumnName)).Trim(), ph.AreaCode, ph.Number, ph.Extension)
							Catch ex As Exception

							End Try
							ph.NameOption = AlmeVo.Enums.NameOptions.SecondOwner
							ph.RefType = AlmeVo.Enums.ObjectTypes.Contact
							ph.RefID = coContact.ContactID
							ph.State = AlmeVo.Enums.ObjectStates.[New]
							ph.PhoneType = dc.ColumnName.Substring(10)
							ph.IsPrimary = True
							coContact.Phones.Add(ph)
						End If
					End If
				Next

				' Name fields are always overwritten from the row, so a matched existing owner
				' takes the spreadsheet's names.
				coContact.DisplayName = AlmeVo.xNullFunctions.sNull(dr("OwnerDisplayName"))
				coContact.Entity = AlmeVo.xNullFunctions.sNull(dr("OwnerEntity"))
				coContact.FirstName1 = AlmeVo.xNullFunctions.sNull(dr("OwnerFirstName1"))
				coContact.FirstName2 = AlmeVo.xNullFunctions.sNull(dr("OwnerFirstName2"))
				coContact.LastName1 = AlmeVo.xNullFunctions.sNull(dr("OwnerLastName1"))
				coContact.LastName2 = AlmeVo.xNullFunctions.sNull(dr("OwnerLastName2"))
				coContact.MiddleInitial1 = AlmeVo.xNullFunctions.sNull(dr("OwnerMiddleInitial1"))
				coContact.MiddleInitial2 = AlmeVo.xNullFunctions.sNull(dr("OwnerMiddleInitial2"))
				coContact.Suffix1 = AlmeVo.xNullFunctions.sNull(dr("OwnerSuffix1"))
				coContact.Suffix2 = AlmeVo.xNullFunctions.sNull(dr("OwnerSuffix2"))
				coContact.Title1 = AlmeVo.xNullFunctions.sNull(dr("OwnerTitle1"))
				coContact.Title2 = AlmeVo.xNullFunctions.sNull(dr("OwnerTitle2"))


				' A row that fills only the second name slots has them copied into the first, so
				' the first slots are filled whenever the second are.
				If coContact.LastName1 = "" And coContact.LastName2 <> "" Then coContact.LastName1 = coContact.LastName2
				If coContact.FirstName1 = "" And coContact.FirstName2 <> "" Then coContact.FirstName1 = coContact.FirstName2

				' The plain OwnerEmail column becomes a primary work email, addressed to the
				' entity when one is given.
				If AlmeVo.xNullFunctions.sNull(dr("OwnerEmail")).Trim() <> "" Then
					Dim em As New CommonClasses.EmailAddress
					em.Email = AlmeVo.xNullFunctions.sNull(dr("OwnerEmail")).Trim()
					em.EmailType = AlmeVo.Enums.EmailTypes.Work
					If coContact.Entity <> "" Then
						em.NameOption = AlmeVo.Enums.NameOptions.Entity
					Else
						em.NameOption = AlmeVo.Enums.NameOptions.FirstOwner
					End If
					em.RefType = AlmeVo.Enums.ObjectTypes.Contact
					em.RefID = coContact.ContactID
					em.State = AlmeVo.Enums.ObjectStates.[New]
					em.UseInMailMatrix = True
					em.IsPrimary = True
					coContact.EmailAddresses.Add(em)
				End If
				' For an entity owner every mapped email is addressed to the entity; otherwise
				' Owner1 columns go to the first owner and Owner2 columns to the second.
				Dim emPrimary As AlmeVo.Enums.NameOptions = If(coContact.Entity <> "", AlmeVo.Enums.NameOptions.Entity, AlmeVo.Enums.NameOptions.FirstOwner)
				Dim emSecondary As AlmeVo.Enums.NameOptions = If(coContact.Entity <> "", AlmeVo.Enums.NameOptions.Entity, AlmeVo.Enums.NameOptions.SecondOwner)

				' Each tuple holds the column name, the primary flag and the name option passed to
				' setEmailOwner; a Nothing result is skipped.
				Dim emailMappings = New List(Of (String, Boolean, AlmeVo.Enums.NameOptions)) From {
								  ("PrimaryOwner1Email", True, emPrimary),
								  ("SecondaryOwner1Email", False, emPrimary),
								  ("PrimaryOwner2Email", True, emSecondary),
								  ("SecondaryOwner2Email", False, emSecondary)
								}
				For Each mapping In emailMappings
					Dim ownerEmail As CommonClasses.EmailAddress = setEmailOwner(dr, mapping.Item1, mapping.Item2, coContact.ContactID, mapping.Item3)
					If ownerEmail IsNot Nothing Then
						coContact.EmailAddresses.Add(ownerEmail)
					End If
				Next


				'----------------------
				'* Set OCCUPANT Data *
				'----------------------
				If True Then
					'Existing Data
					Dim coOccContact As CommonClasses.Contact

					Dim CreateOccupant As Boolean = False

					If Not ua Is Nothing Then
						' Only contacts flagged occupant and not owner count as the existing
						' occupant; the last match wins.
						For Each drContacts As System.Data.DataRow In dsUnits.Tables("ExistingContacts").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(ua.ID, 1) & " AND IsOwner = 0 AND IsOccupant = 1")
							occupantContact = New CommonClasses.Contact(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), drContacts)
							iOccupantUnitAccountContactID = AlmeVo.xNullFunctions.iNull(drContacts("UnitAccountContactID"))
						Next
					End If
					If occupantContact Is Nothing Then
						coOccContact = New CommonClasses.Contact(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr))
						SetDefaultMM(coOccContact, AlmeVo.Enums.MMContactDefaultTypes.Occupant)
					Else
						coOccContact = occupantContact
					End If
					' Same rule as for the owner: blank occupant address columns mean the occupant
					' is mailed at the unit.
					If AlmeVo.xNullFunctions.sNull(dr("OccAddress1")) = "" And AlmeVo.xNullFunctions.sNull(dr("OccAddress2")) = "" And AlmeVo.xNullFunctions.sNull(dr("OccCity")) = "" And AlmeVo.xNullFunctions.sNull(dr("OccState")) = "" And AlmeVo.xNullFunctions.sNull(dr("OccZip")) = "" Then coOccContact.SameAsUnit = True

					If coOccContact.SameAsUnit Then
						coOccContact.Address1 = AlmeVo.xNullFunctions.sNull(dr("Address1"))
						coOccContact.Address2 = AlmeVo.xNullFunctions.sNull(dr("Address2"))
						coOccContact.InCareOf = AlmeVo.xNullFunctions.sNull(dr("OccInCareOf"))
						coOccContact.UnitNumber = AlmeVo.xNullFunctions.sNull(dr("UnitNumber"))
						coOccContact.City = AlmeVo.xNullFunctions.sNull(dr("City"))
						coOccContact.State = AlmeVo.xNullFunctions.sNull(dr("State"))
						coOccContact.ZipCode = AlmeVo.xNullFunctions.sNull(dr("ZipCode"))
						coOccContact.Country = AlmeVo.xNullFunctions.sNull(dr("Country"))
					Else
						coOccContact.Address1 = AlmeVo.xNullFunctions.sNull(dr("OccAddress1"))
						coOccContact.Address2 = AlmeVo.xNullFunctions.sNull(dr("OccAddress2"))
						coOccContact.InCareOf = AlmeVo.xNullFunctions.sNull(dr("OccInCareOf"))
						coOccContact.UnitNumber = AlmeVo.xNullFunctions.sNull(dr("OccUnitNumber"))
						coOccContact.City = AlmeVo.xNullFunctions.sNull(dr("OccCity"))
						coOccContact.State = AlmeVo.xNullFunctions.sNull(dr("OccState"))
						coOccContact.ZipCode = AlmeVo.xNullFunctions.sNull(dr("OccZip"))
						coOccContact.Country = AlmeVo.xNullFunctions.sNull(dr("OccCountry"))
						If coOccContact.Address1 = auUnit.Address1 And coOccContact.Address2 = auUnit.Address2 And coOccContact.City = auUnit.City And coOccContact.State = auUnit.State And coOccContact.ZipCode = auUnit.Zip Then coOccContact.SameAsUnit = True
					End If

					' Occupant phones follow the owner pattern, with OccPT_ columns typed from
					' index 7 and OccPT2_ columns from index 8.
					For Each dc As System.Data.DataColumn In dr.Table.Columns
						If dc.ColumnName.StartsWith("OccPT_") Then
							If AlmeVo.xNullFunctions.sNull(dr(dc.ColumnName)).Trim() <> "" Then
								Dim ph As New CommonClasses.Phone
								Try
									Globals.ParsePhoneNumber(AlmeVo.xNullFunctions.sNull(dr(dc.ColumnName)).Trim(), ph.AreaCode, ph.Number, ph.Extension)
								Catch ex As Exception

								End Try
								If AlmeVo.xNullFunctions.sNull(dr("OccEntity")) <> "" Then
									ph.NameOption = AlmeVo.Enums.NameOptions.Entity
								Else
									ph.NameOption = AlmeVo.Enums.NameOptions.FirstOwner
								End If
								ph.NameOption = AlmeVo.Enums.NameOptions.FirstOwner
								ph.RefType = AlmeVo.Enums.ObjectTypes.Contact
								ph.RefID = coContact.ContactID
								ph.State = AlmeVo.Enums.ObjectStates.[New]
								ph.PhoneType = dc.ColumnName.Substring(7)
								ph.IsPrimary = True
								coOccContact.Phones.Add(ph)
							End If
						End If
						If dc.ColumnName.StartsWith("OccPT2_") Then
							If AlmeVo.xNullFunctions.sNull(dr(dc.ColumnName)).Trim() <> "" Then
								Dim ph As New CommonClasses.Phone
								Try
									Globals.ParsePhoneNumber(AlmeVo.xNullFunctions.sNull(dr(dc.ColumnName)).Trim(), ph.AreaCode, ph.Number, ph.Extension)
								Catch ex As Exception

								End Try
								ph.NameOption = AlmeVo.Enums.NameOptions.SecondOwner
								ph.RefType = AlmeVo.Enums.ObjectTypes.Contact
								ph.RefID = coContact.ContactID
								ph.State = AlmeVo.Enums.ObjectStates.[New]
								ph.PhoneType = dc.ColumnName.Substring(8)
								ph.IsPrimary = True
								coOccContact.Phones.Add(ph)
							End If
						End If
					Next

					coOccContact.DisplayName = AlmeVo.xNullFunctions.sNull(dr("OccDisplayName"))
					coOccContact.Entity = AlmeVo.xNullFunctions.sNull(dr("OccEntity"))
					coOccContact.FirstName1 = AlmeVo.xNullFunctions.sNull(dr("OccFirstName1"))
					coOccContact.FirstName2 = AlmeVo.xNullFunctions.sNull(dr("OccFirstName2"))
					coOccContact.LastName1 = AlmeVo.xNullFunctions.sNull(dr("OccLastName1"))
					coOccContact.LastName2 = AlmeVo.xNullFunctions.sNull(dr("OccLastName2"))
					coOccContact.MiddleInitial1 = AlmeVo.xNullFunctions.sNull(dr("OccMiddleInitial1"))
					coOccContact.MiddleInitial2 = AlmeVo.xNullFunctions.sNull(dr("OccMiddleInitial2"))
					coOccContact.Suffix1 = AlmeVo.xNullFunctions.sNull(dr("OccSuffix1"))
					coOccContact.Suffix2 = AlmeVo.xNullFunctions.sNull(dr("OccSuffix2"))
					coOccContact.Title1 = AlmeVo.xNullFunctions.sNull(dr("OccTitle1"))
					coOccContact.Title2 = AlmeVo.xNullFunctions.sNull(dr("OccTitle2"))

					' The occupant's email goes into the occupant's own list and is saved together
					' with the occupant further down, not in the owner email loop.
					If AlmeVo.xNullFunctions.sNull(dr("OccEmail")).Trim() <> "" Then
						Dim em As New CommonClasses.EmailAddress
						em.Email = AlmeVo.xNullFunctions.sNull(dr("OccEmail")).Trim()
						em.EmailType = AlmeVo.Enums.EmailTypes.Work
						If coOccContact.Entity <> "" Then
							em.NameOption = AlmeVo.Enums.NameOptions.Entity
						Else
							em.NameOption = AlmeVo.Enums.NameOptions.FirstOwner
						End If
						em.RefType = AlmeVo.Enums.ObjectTypes.Contact
						em.RefID = coOccContact.ContactID
						em.State = AlmeVo.Enums.ObjectStates.[New]
						em.UseInMailMatrix = True
						em.IsPrimary = True
						coOccContact.EmailAddresses.Add(em)
					End If

					If coOccContact.LastName1 = "" And coOccContact.LastName2 <> "" Then coOccContact.LastName1 = coOccContact.LastName2
					If coOccContact.FirstName1 = "" And coOccContact.FirstName2 <> "" Then coOccContact.FirstName1 = coOccContact.FirstName2

					' An occupant is only worth creating when it has a last name or an entity.
					If coOccContact.LastName1 <> "" Or coOccContact.Entity <> "" Then CreateOccupant = True
					' An occupant whose address and first, last and second last names equal the
					' owner's is treated as the owner, so no separate occupant is made and the
					' reference is dropped.
					If coOccContact.Address1 = coContact.Address1 And coOccContact.Address2 = coContact.Address2 And coOccContact.City = coContact.City And coOccContact.State = coContact.State And coOccContact.ZipCode = coContact.ZipCode And coOccContact.FirstName1 = coContact.FirstName1 And coOccContact.LastName1 = coContact.LastName1 And coOccContact.LastName2 = coContact.LastName2 Then
						CreateOccupant = False
						coOccContact = Nothing
					End If

					' AndAlso matters here: when coOccContact was set to Nothing, CreateOccupant
					' is already False and none of its properties are read.
					If CreateOccupant AndAlso (coOccContact.Address1 <> "" Or coOccContact.Address2 <> "" Or coOccContact.City <> "" Or coOccContact.State <> "" Or coOccContact.ZipCode <> "" Or coOccContact.Country <> "" Or coOccContact.Phones.Count > 0 Or coOccContact.DisplayName <> "" Or coOccContact.EmailAddresses.Count > 0 Or coOccContact.Entity <> "" Or coOccContact.FirstName1 <> "" Or coOccContact.FirstName2 <> "" Or coOccContact.LastName1 <> "" Or coOccContact.LastName2 <> "") Then

						CreateOccupant = True

						' The occupant is saved before the owner contact, and its email addresses
						' right after it.
						If bSave Then
							If Not coOccContact.Save(erMsg) Then Return False
							If bSave Then
								For Each em As CommonClasses.EmailAddress In coOccContact.EmailAddresses
									If Not em.Save(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), erMsg) Then Return False
								Next
							End If
						End If

					End If

					' Saving the owner here gives coContact the ContactID that the email, link and
					' custom field steps below rely on.
					If bSave Then If Not coContact.Save(erMsg) Then Return False

					'-----------------------
					'* Save Email Addresses *
					'-----------------------
					If bSave Or bSaveEmail Then
						For Each em As CommonClasses.EmailAddress In coContact.EmailAddresses
							'Checking if ContactID is 0. It's new contact.
							If coContact.ContactID <> 0 Then
								' RefID is set again because the addresses were built before this
								' save and hold whatever ContactID the contact had then.
								em.RefID = coContact.ContactID
								em.RefType = AlmeVo.Enums.ObjectTypes.Contact
								If Not em.Save(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), erMsg) Then Return False
							End If
						Next
					End If

					'-------------------
					'* Save Unit_Account *
					'-------------------
					Dim coUnitAccount As Common_Objects.UnitAccount
					' The matched account is reused or a new one started; either way it becomes
					' the current owner account for this unit, client and group.
					If ua Is Nothing Then
						coUnitAccount = New Common_Objects.UnitAccount
					Else
						coUnitAccount = ua
					End If

					coUnitAccount.PriorAccountNumber = AlmeVo.xNullFunctions.sNull(dr("PriorAccountNumber"))
					coUnitAccount.AccountType = Common_Objects.UnitAccount.AccountTypes.Owner
					coUnitAccount.ARBasis = arBasis
					coUnitAccount.ClientID = iClientID
					coUnitAccount.GroupID = iGroupID
					coUnitAccount.IsCurrent = True
					coUnitAccount.PrimaryContact = coContact
					coUnitAccount.OfficialDeedNames = AlmeVo.xNullFunctions.sNull(dr("Official Deed Names"))
					coUnitAccount.SecurityCode = AlmeVo.xNullFunctions.sNull(dr("Security Code"))
					'Current Start Date code
					If ValidateStartDate(dr, iRowCount) Then
						coUnitAccount.StartDate = AlmeVo.xNullFunctions.dNull(dr("dtStart"))
					Else
						coUnitAccount.StartDate = Date.Today
					End If

					' For a new unit this ID exists only because the unit was saved above.
					coUnitAccount.UnitID = auUnit.UnitID
					If bSave Then If Not coUnitAccount.Save(erMsg) Then Return False

					'write note
					If dr.Table.Columns.Contains("Notes") Then
						If AlmeVo.xNullFunctions.sNull(dr("Notes")) <> "" Then
							Dim coNote As New CommonClasses.Note(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr))
							coNote.AuthorID = SharedObjects.Globals.gUsr.RefID
							coNote.BoardMembersOK = True
							coNote.CategoryID = 2
							coNote.CreateDate = System.DateTime.Today
							coNote.InternalViewOnly = True
							coNote.NoteText = AlmeVo.xNullFunctions.sNull(dr("Notes"))
							coNote.NoteDate = System.DateTime.Today
							coNote.RefID = coUnitAccount.ID
							coNote.RefType = AlmeVo.Enums.ObjectTypes.UnitAccount
							coNote.Type = AlmeVo.Enums.NoteTypes.UnitAccount
							If bSave Then If Not coNote.Save(erMsg, AlmeVo.xNullFunctions.iNull(iClientID)) Then Return False
						End If
					End If
					'end write note

					Dim uop As New Common_Objects.UnitAccountContact
					' Owner link: the owner is marked occupant only when no separate occupant is
					' created.
					uop.Contact = coContact
					uop.IsOccupant = IIf(CreateOccupant, False, True)
					uop.IsOwner = True
					uop.IsPrimary = True
					uop.UnitAccount = coUnitAccount
					uop.UnitAccountContactID = iOwnerUnitAccountContactID
					Dim CreateOwnerContact As Boolean = True
					' An existing link between this account and this contact means the owner link
					' and its mailing matrices are not written again.
					For Each drContacts As System.Data.DataRow In dsUnits.Tables("ExistingLinkContactToUnitAccount").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(coUnitAccount.ID, 1) & " AND ContactID = " & AlmeVo.xNullFunctions.iNull(coContact.ContactID, 1))
						CreateOwnerContact = False
					Next

					' uop is filled in every case, but saved only for a link that does not exist
					' yet.
					If CreateOwnerContact AndAlso bSave Then
						If Not uop.Save(erMsg) Then Return False
						If CreateOwnerContact = True And bSave Then
							' Initial mailing matrices are set only right after a new owner link
							' was saved.
							sql = "EXEC [SetInitialMailingMatricesForUnitContact] " & AlmeVo.xNullFunctions.iNull(uop.Contact.ContactID, 1)
							Globals.DT.ExecuteSQL(sql, erMsg)
						End If
					End If

					' iOccupantUnitAccountContactID is 0 when no existing occupant was found,
					' otherwise the existing link's ID.
					If CreateOccupant Then
						Dim uou As New Common_Objects.UnitAccountContact
						uou.Contact = coOccContact
						uou.IsOccupant = True
						uou.IsOwner = False
						uou.IsPrimary = False
						uou.UnitAccount = coUnitAccount
						uou.UnitAccountContactID = iOccupantUnitAccountContactID
						If bSave Then If Not uou.Save(erMsg) Then Return False
					End If

					' The row's columns are scanned again for custom field values (CF__ prefix)
					' and unit billing parameters (UBP__ prefix).
					For Each dc As System.Data.DataColumn In dr.Table.Columns
						If dc.ColumnName.StartsWith("CF__") Then
							'We added the ability to specify "data" fields and the type code that shows up in the dr is an integer and represents one of the OjbectTypes.
							If AlmeVo.xNullFunctions.sNull(dr(dc.ColumnName)) = "" Then Continue For

							'These form fields have to be written to the database immediately as we are doing dedupe processing
							'on the owner record and we need to insert the data that we load with...
							Dim iVal As Integer = 0

							' Group is only a default: a type code other than Unit, UnitAccount or
							' Contact leaves iVal at 0, so nothing is written for that column.
							Dim objType As AlmeVo.Enums.ObjectTypes = AlmeVo.Enums.ObjectTypes.Group

							' The object type code is read from the column's AutoIncrementStep.
							Select Case CType(dc.AutoIncrementStep, AlmeVo.Enums.ObjectTypes)
								Case AlmeVo.Enums.ObjectTypes.Unit : iVal = auUnit.UnitID : objType = AlmeVo.Enums.ObjectTypes.Unit
								Case AlmeVo.Enums.ObjectTypes.UnitAccount : iVal = coUnitAccount.ID : objType = AlmeVo.Enums.ObjectTypes.UnitAccount
								Case AlmeVo.Enums.ObjectTypes.Contact : iVal = coContact.ContactID : objType = AlmeVo.Enums.ObjectTypes.Contact
							End Select

							If bSave Then

								If iVal > 0 Then

									Dim colParams As New ArrayList
									Dim iID As Integer = 0

									' The custom field ID is the column name after CF__, so CF__12
									' gives 12. An existing value row for this object and field
									' supplies its ID; otherwise 0 is passed as @ID.
									For Each dataRow As System.Data.DataRow In dsUnits.Tables("ExistingCFData").Select("RefID = " & AlmeVo.xNullFunctions.iNull(iVal, 1) & " AND RefType = " & AlmeVo.xNullFunctions.iNull(objType, 1) & " AND CFID = " & AlmeVo.xNullFunctions.iNull(dc.ColumnName.Substring(4, dc.ColumnName.Length - 4), 1))
										iID = AlmeVo.xNullFunctions.iNull(dataRow("ID"), 0, True)
									Next
									colParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, iID, "@ID"))
									colParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, iVal, "@RefID"))
									colParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, objType, "@RefType"))
									colParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, dc.ColumnName.Substring(4, dc.ColumnName.Length - 4), "@CFID"))
									colParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, AlmeVo.xNullFunctions.sNull(dr(dc.ColumnName)), "@CFValue"))
									colParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, False, "@IsDeleted"))
									colParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID"))
									' @NewID is declared as an output parameter; its value is not
									' read here.
									colParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
									If Not Globals.DT.ExecuteSP("[WriteCustomFieldData]", colParams.ToArray(GetType(OleDb.OleDbParameter)), erMsg) Then
										Return False
									End If
								End If
							End If
						End If
						'Unit Billing Parameters are saved from the Import module spreadsheet in AR app-module section.
						'A BillingParameter with a null parameter Value is not imported.
						If dc.ColumnName.StartsWith("UBP__") AndAlso AlmeVo.xNullFunctions.sNull(dr(dc.ColumnName), 0, True) <> "" Then
							' UBP__7 yields parameter 7; a suffix that is not an integer throws,
							' and the outer Catch returns False with the message.
							Dim parameterID As Integer = CType(dc.ColumnName.Substring(5), Integer)
							Dim parameterValue As Decimal = AlmeVo.xNullFunctions.decNull(dr(dc.ColumnName))
							If bSave Then
								Dim colParams As New ArrayList()
								' Skipped when the parameter ID is not positive or the unit has no
								' ID.
								If parameterID > 0 And auUnit.UnitID <> 0 Then
									colParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, parameterID, "@ParameterID"))
									colParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, auUnit.UnitID, "@UnitID"))
									colParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Decimal, parameterValue, "@ParameterValue"))
									If Not Globals.DT.ExecuteSP("[SaveUnitBillingParameterValue]", colParams.ToArray(GetType(OleDb.OleDbParameter)), erMsg) Then Return False
								End If
							End If
						End If
					Next
				End If
			End If
		Catch ex As Exception
			' Any exception ends the row here; saves made before it are not undone in this method.
			erMsg = ex.Message
			Return False
		End Try
		Return True
	End Function

End Class
