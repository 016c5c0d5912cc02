' Each test makes a client row of its own, saves objects through their own Save or Post methods,
' then reads them back through the loads the program uses (LoadFull, listing procedures,
' ReloadContacts, a dialog) and compares fields. NewID runs any scalar statement, whether an
' INSERT ... RETURNING or a SELECT, and fails the test with the error text when the call fails;
' NewClient builds on it. The constructor resets the globals before each test.
Imports AlmeVo.Enums
Imports Common_Objects
Imports Xunit

' The objects of 084_CommonObjects saved and read back through their own loads, on the local
' database that db/setup.sh fills with the sample book, as the logged-in sample employee (1), behind
' the edition check as the program's jobs are. Each test works in an association of its own, so the
' sample book's association (client 1) stays as the other tests read it.
Public Class ObjectsLoadSaveTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mData As CaliberData.Data

    Public Sub New(db As LocalDatabase)
        mData = db.Data
        Globals.DT = mData
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, UserTypes.Employee, "manager", "")
        SharedObjects.Globals.CCSettings = New SharedObjects.ClientClosingSettings
    End Sub

    ''' <summary>
    ''' SelectScalarInteger fills id by reference and reports success; on failure, er carries the
    ''' message that the assertion shows.
    ''' </summary>
    Private Function NewID(sql As String) As Integer
        Dim id As Integer = 0, er As String = ""
        Assert.True(mData.SelectScalarInteger(sql, id, er), er)
        Return id
    End Function

    Private Function NewClient(name As String) As Integer
        ' The name goes into the statement as a quoted literal, so each caller passes a fixed name
        ' with no quote marks of its own.
        Return NewID("INSERT INTO Clients (ClientName) VALUES ('" & name & "') RETURNING ClientID")
    End Function

    <Fact>
    Public Sub Client_SavedNew_LoadsBackActive_WithItsAddressAndCheckName()
        Dim er As String = ""
        ' IsActive is set False on purpose, because the reload below expects a new client to come
        ' back active anyway; CheckNameOption ClientName makes CheckName equal Name.
        Dim c As New Client(mData.ConnectionString, mData.URL, mData.ConnectionType, 1) With {
            .Name = "Birch Hollow HOA", .LegalName = "Birch Hollow Homeowners Association, Inc.", .Code = "BHH",
            .BillingAddress1 = "400 Birch Rd", .BillingCity = "Fairview", .IsActive = False, .CheckNameOption = CheckNameOptions.ClientName}
        Assert.True(c.Save(er), er)

        ' Only the ID is set, so every other value compared below has to come from LoadFull.
        Dim back As New Client(mData.ConnectionString, mData.URL, mData.ConnectionType, 1) With {.ClientID = c.ClientID}
        Assert.True(back.LoadFull(er), er)
        Assert.Equal({"Birch Hollow HOA", "BHH", "400 Birch Rd", "Fairview", "Birch Hollow HOA"},
                     {back.Name, back.Code, back.BillingAddress1, back.BillingCity, back.CheckName})
        ' A new client is stored active whatever IsActive held: Save writes Active again with the new ID.
        Assert.True(back.IsActive)

        ' The association list reads it too, and the check name falls back to the legal name.
        Dim ds As New DataSet
        Assert.True(mData.SelectFill("EXEC LoadClients 1, 0", "Clients", ds, er), er)
        ' DataTable.Select filters the listing by the new ID, and Single fails unless exactly one
        ' row matches.
        Dim row As DataRow = ds.Tables("Clients").Select("ClientID = " & c.ClientID).Single()
        ' This is the same row with the option switched to the legal name, and CheckName follows
        ' the option.
        Dim listed As New Client(row, mData.ConnectionString, mData.URL, mData.ConnectionType, 1) With {.CheckNameOption = CheckNameOptions.ClientLegalName}
        Assert.Equal("Birch Hollow Homeowners Association, Inc.", listed.CheckName)
    End Sub

    <Fact>
    Public Sub HomeAndAccount_SavedNew_LoadBackTogether_WithShortAddressAndOpenDateRange()
        Dim er As String = ""
        Dim clientID As Integer = NewClient("Aspen Ridge HOA")
        Dim u As New Unit() With {.ClientID = clientID, .UnitNumber = "7", .Address1 = "20 Willow Ln", .City = "Fairview", .State = "CO", .Zip = "80001"}
        Assert.True(u.Save(er), er)
        Dim ua As New UnitAccount() With {.ClientID = clientID, .UnitID = u.UnitID, .AccountNumber = "WCH-0100", .StartDate = #3/1/2020#, .IsCurrent = True}
        Assert.True(ua.Save(er), er)

        Dim back As UnitAccount = CommonFunctions.LoadUnitAccount(ua.ID)
        ' Unit is read only after LoadUnit fills it from the saved UnitID.
        back.LoadUnit(er)
        ' AddressShort puts the street first and the unit number after a comma; with no end date
        ' set, the range closes with Current.
        Assert.Equal({"WCH-0100", "20 Willow Ln, 7", "Fairview", "3/1/2020 - Current"},
                     {back.AccountNumber, back.Unit.AddressShort, back.Unit.City, back.DateRange})
        ' Loading the unit afresh by its ID shows that the account saved with IsCurrent set is the
        ' one the unit treats as current.
        Assert.Equal(ua.ID, New Unit(u.UnitID).CurrentUnitAccount.ID)
    End Sub

    <Fact>
    Public Sub ClientContact_SavedWithABoardSeat_LoadsBackWithLoginAndMembership()
        Dim er As String = ""
        Dim clientID As Integer = NewClient("Cedar Point HOA")
        Dim boardID As Integer = NewID("INSERT INTO ContactGroups (GroupName, ClientID) VALUES ('Board', " & clientID & ") RETURNING GroupID")
        Dim cc As New ClientContactXXX() With {.ClientID = clientID, .Name = "Ann Reyes", .Company = "Reyes Realty", .Address1 = "3 Elm St",
                                               .Username = "areyes", .Password = "S3cret!"}
        ' The placeholder end date comes back in the membership string as [no expiration].
        cc.MemberOf.Add(New CommonClasses.ClientContactMembership With {.ContactGroupID = boardID, .Title = "President", .StartDate = #1/5/2024#, .EndDate = #1/1/1900#})
        Assert.True(cc.Save(False, er), er)

        Dim c As New Client(mData.ConnectionString, mData.URL, mData.ConnectionType, 1) With {.ClientID = clientID}
        c.ReloadContacts()
        ' ReloadContacts reads the client's contacts from the database; Single picks the saved
        ' contact by ID and fails if there are none or several.
        Dim back As ClientContactXXX = c.Contacts.Cast(Of ClientContactXXX).Single(Function(x) x.ClientContactID = cc.ClientContactID)
        back.LoadMembership(er)
        ' GetMembershipString(True) renders each membership as the group name, then the title and
        ' start-end in parentheses, with the start as a short date and a two-digit year.
        Assert.Equal({"Ann Reyes", "3 Elm St", "areyes", "S3cret!", "Board (President - 1/5/24-[no expiration])"},
                     {back.Name, back.Address1, back.Username, back.Password, back.GetMembershipString(True)})
    End Sub

    <Fact>
    Public Sub ClientContact_Deleted_IsLeftOutOfTheAssociationsContacts()
        Dim er As String = ""
        Dim clientID As Integer = NewClient("Elm Court HOA")
        Dim kept As New ClientContactXXX() With {.ClientID = clientID, .Name = "Kept Member"}
        ' Two contacts are saved so the result can show that the deletion drops only the deleted
        ' one.
        Dim gone As New ClientContactXXX() With {.ClientID = clientID, .Name = "Former Member"}
        Assert.True(kept.Save(False, er), er)
        Assert.True(gone.Save(False, er), er)
        Assert.True(gone.Delete(er), er)

        Dim c As New Client(mData.ConnectionString, mData.URL, mData.ConnectionType, 1) With {.ClientID = clientID}
        c.ReloadContacts()
        ' Exact array equality fails if the deleted contact is still listed or if the kept one is
        ' missing or doubled.
        Assert.Equal({"Kept Member"}, c.Contacts.Cast(Of ClientContactXXX).Select(Function(x) x.Name).ToArray())
    End Sub

    ' A report group's recipients (frmManageReportGroups): the association's contact groups are offered with their
    ' members' e-mail addresses.
    <Fact>
    Public Sub ContactGroupRecipients_ListEachGroupWithItsMembersAddresses()
        Dim clientID As Integer = NewClient("Aspen Ridge HOA")
        Dim boardID As Integer = NewID("INSERT INTO ContactGroups (GroupName, ClientID) VALUES ('Board', " & clientID & ") RETURNING GroupID")
        ' The group, contact, e-mail and group link are written straight into the tables, so the
        ' dialog reads rows that no object code saved.
        Dim contactID As Integer = NewID("INSERT INTO ClientContacts (ClientID, Name) VALUES (" & clientID & ", 'Ann Reyes') RETURNING ClientContactID")
        NewID("INSERT INTO Emails (RefType, RefID, Email) VALUES (25, " & contactID & ", 'ann@example.com') RETURNING EmailID")
        NewID("INSERT INTO LinkContactToContactGroup (ContactGroupID, ContactID) VALUES (" & boardID & ", " & contactID & ") RETURNING ID")
        Using f As New frmSelectClientContactEmails(clientID, "")
            f.Show()
            ' Controls.Find with True searches nested containers, so the list is found wherever
            ' the designer placed it.
            Dim groups = CType(f.Controls.Find("clstCCGroups", True)(0), DevExpress.XtraEditors.CheckedListBoxControl)
            ' The client is new, so its one group is the only group offered.
            Assert.Equal(1, groups.Items.Count)
            Dim board As ContactGroupEmails = groups.Items(0).Value
            ' EmailAddresses is joined with semicolons so the whole list compares as one string; a
            ' single address comes through unchanged.
            Assert.Equal({"Board", "ann@example.com"}, {board.GroupName, String.Join(";", board.EmailAddresses)})
        End Using
    End Sub

    <Fact>
    Public Sub VendorNote_SavedWithAJobRating_ReadsBackItsRating()
        Dim er As String = ""
        Dim n As New VendorNoteXXX(mData.ConnectionString, mData.URL, mData.ConnectionType, 1) With {
            .VendorID = 1, .Note = "Fixed the gate on time", .NoteDate = #6/2/2024#, .IsJobRated = True, .JobRating = 4}
        Assert.True(n.Save(er), er)

        Dim ds As New DataSet
        ' The query returns the saved note's own columns plus empty Author and Category columns,
        ' so the row constructor gets a row with those columns present.
        Assert.True(mData.SelectFill("SELECT n.*, '' AS Author, '' AS Category FROM VendorNotes n WHERE n.VendorNoteID = " & n.NoteID, "N", ds, er), er)
        Dim back As New VendorNoteXXX(ds.Tables("N").Rows(0), mData.ConnectionString, mData.URL, mData.ConnectionType, 1)
        Assert.Equal({"Fixed the gate on time", "4 / -"}, {back.Note, back.DisplayRating})
    End Sub

    <Fact>
    Public Sub GLAccountsAndPostingCode_PostingACharge_LoadsBackAndMovesTheBalances()
        Dim er As String = ""
        Dim clientID As Integer = NewClient("Dogwood Glen HOA")
        Dim unitAccountID As Integer = NewID("INSERT INTO UnitAccounts (ClientID, AccountNumber) VALUES (" & clientID & ", 'DG-0001') RETURNING UnitAccountID")
        Dim assetType As Integer = NewID("SELECT min(AccountTypeID) FROM AccountTypes WHERE AccountType = 'Asset'")
        Dim incomeType As Integer = NewID("SELECT min(AccountTypeID) FROM AccountTypes WHERE AccountType = 'Income'")
        Dim receivable As New Account(mData.ConnectionString, mData.URL, mData.ConnectionType) With {.ClientID = clientID, .AccountNumber = "1200", .AccountName = "Dues Receivable", .AccountTypeID = assetType}
        Dim income As New Account(mData.ConnectionString, mData.URL, mData.ConnectionType) With {.ClientID = clientID, .AccountNumber = "4000", .AccountName = "Dues Income", .AccountTypeID = incomeType}
        Assert.True(receivable.Save(er), er)
        Assert.True(income.Save(er), er)
        ' The posting code debits the receivable and credits the income account, and the balances
        ' checked at the end rely on that pairing.
        Dim pcID As Integer = NewID("INSERT INTO PostingCodes (PostingCode, LineItemDescription, Type, ClientID, DebitGLAcctID, CreditGLAcctID, Precedence) VALUES ('DUES', 'Monthly dues', " &
                                    CInt(PostingCodeTypes.Charge) & ", " & clientID & ", " & receivable.AccountID & ", " & income.AccountID & ", 1) RETURNING PostingCodeID")

        Dim c As New Client(mData.ConnectionString, mData.URL, mData.ConnectionType, 1) With {.ClientID = clientID}
        ' Client.PostingCodes loads the client's codes; the debit account's name reads as number,
        ' a hyphen, then name.
        Dim pc As CaliberData.PostingCode = c.PostingCodes.Cast(Of CaliberData.PostingCode).Single(Function(p) p.ID = pcID)
        Assert.Equal("1200 - Dues Receivable", pc.DebitGLAcctName)

        Dim art As New ARTransaction() With {.ClientID = clientID, .UnitAccountID = unitAccountID, .TAcctID = 1, .PostingCodeID = pcID, .PostingDate = #7/1/2024#, .Amount = 125.5D, .Description = "July dues"}
        Assert.True(art.Post(er, mData), er)

        Dim ds As New DataSet
        ' The charge is reloaded through the detail procedure so that the posting code's name
        ' comes back with it.
        Assert.True(mData.SelectFill("EXEC LoadARTransactionDetail " & art.ID, "CT", ds, er), er)
        Dim back As New ARTransaction(ds.Tables("CT").Rows(0))
        Assert.Equal(New Object() {125.5D, "July dues", "DUES", unitAccountID}, New Object() {back.Amount, back.Description, back.PostingCodeName, back.UnitAccountID})

        ' The chart of accounts shows each account by number and name, with the charge on both sides.
        Assert.True(mData.SelectFill("EXEC LoadAllAccounts " & clientID, "A", ds, er), er)
        ' Only the two accounts made above are kept, ordered by number so the receivable comes
        ' before income whatever order the procedure returns.
        Dim accounts = ds.Tables("A").Rows.Cast(Of DataRow).Select(Function(r) New Account(r, mData.ConnectionString, mData.URL, mData.ConnectionType)).
            Where(Function(a) a.AccountID = receivable.AccountID OrElse a.AccountID = income.AccountID).OrderBy(Function(a) a.AccountNumber).ToList()
        ' A 125.5 charge shows as 125.50 on both accounts, since the debit raises the asset and
        ' the credit raises the income; the invariant culture keeps the decimal point fixed.
        Assert.Equal({"1200 - Dues Receivable|125.50", "4000 - Dues Income|125.50"}, accounts.Select(Function(a) a.ToString() & "|" & a.Balance.ToString("0.00", Globalization.CultureInfo.InvariantCulture)).ToArray())
    End Sub
End Class
