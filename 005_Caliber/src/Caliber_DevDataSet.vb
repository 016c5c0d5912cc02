' Defines a typed DataSet that holds a single Applicants table, together with the typed table and
' row classes that table depends on. Constructing the set runs InitClass between BeginInit and
' EndInit. InitClass names the set, turns on constraint checking, creates the Applicants table and
' adds it to Tables. The table's constructor runs the same bracketed setup under the name
' "Applicants". The table builds its rows through its NewRowFromBuilder override, so the rows it
' creates are ApplicantsRow and the typed accessors can cast without checks. Clone looks the table
' field up again by that name so the copy's field points into the copy. Option Strict Off allows
' late binding and implicit narrowing anywhere in this class.
Option Strict Off
Option Explicit On

' The typed DataSet's own members that its Designer pieces use: the Applicants table, its column
' fields and properties, the table and row constructors and the row factory.
Partial Public Class Caliber_DevDataSet
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' The set's one table. InitClass assigns it when the set is built, and Clone replaces it on a
    ''' copy. The Applicants property returns it unchanged, so callers get this exact object, which
    ''' is also the "Applicants" entry in Tables.
    ''' </summary>
    Private tableApplicants As ApplicantsDataTable

    ''' <summary>
    ''' The parameterless constructor builds the whole schema. BeginInit and EndInit frame InitClass
    ''' so the set treats creating the table and adding it to Tables as one initialization step, not
    ''' a series of separate edits.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' This must stay paired with the EndInit below. If InitClass throws, EndInit is not
        ' reached and the exception leaves the constructor, so no half-built set is returned to
        ' the caller.
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    ''' <summary>
    ''' Content visibility tells a designer to serialize what the table contains rather than the
    ''' property reference, because the property has no setter and the set itself creates the table.
    ''' </summary>
    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>
    Public ReadOnly Property Applicants() As ApplicantsDataTable
        Get
            ' Returns the field as it stands. After Clone this is the copy's own table, or Nothing
            ' if the copy had no table named "Applicants".
            Return Me.tableApplicants
        End Get
    End Property

    ''' <summary>
    ''' Produces a copy of the set that has the same schema. The typed field then has to be pointed
    ''' at the copy's table, because otherwise the copy's Applicants property would not return the
    ''' table that sits in the copy's Tables.
    ''' </summary>
    Public Overrides Function Clone() As Global.System.Data.DataSet
        ' The base Clone copies structure, not rows. The result has this class's type, so the
        ' CType to Caliber_DevDataSet succeeds.
        Dim cln As Caliber_DevDataSet = CType(MyBase.Clone, Caliber_DevDataSet)
        ' Looks the table up by name. This relies on the table constructor setting TableName to
        ' "Applicants", so renaming the table in one place without the other leaves the field
        ' Nothing. The CType yields Nothing for a missing table instead of throwing.
        cln.tableApplicants = CType(cln.Tables("Applicants"), ApplicantsDataTable)
        ' The Nothing check skips InitVars when the lookup found no table, so a copy without that
        ' table still comes back without an exception.
        If cln.tableApplicants IsNot Nothing Then cln.tableApplicants.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Sets the set's identity and behaviour, then builds the table. The constructor calls this
    ''' inside its BeginInit/EndInit pair.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "Caliber_DevDataSet"
        Me.Namespace = "http://tempuri.org/Caliber_DevDataSet.xsd"
        ' With constraints enforced, a row change that breaks a table constraint raises an
        ' exception at the moment of the change instead of being allowed through.
        Me.EnforceConstraints = True
        ' IncludeSchema makes serialization of the set carry its schema with the data, so the
        ' receiving side can rebuild the column layout from the stream itself.
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        ' The field and the Tables entry added on the next line refer to the same object. Code
        ' that replaces one must replace the other, as Clone does for the field.
        Me.tableApplicants = New ApplicantsDataTable()
        MyBase.Tables.Add(Me.tableApplicants)
    End Sub

    Partial Public Class ApplicantsDataTable
        Inherits Global.System.Data.TypedTableBase(Of ApplicantsRow)

        ''' <summary>
        ''' Each column field holds the DataColumn object for one column of the table, and the
        ''' matching ...Column property returns it. The field declaration order has no effect on the
        ''' table's column order.
        ''' </summary>
        Private columnApplicantID As Global.System.Data.DataColumn
        ''' <summary>
        ''' The fields with a suffix of 1 and 2 come in pairs that repeat the same field twice per
        ''' row, for example Title1 and Title2. Changing one member of a pair usually means changing
        ''' the other as well.
        ''' </summary>
        Private columnTitle1 As Global.System.Data.DataColumn
        Private columnFirstName1 As Global.System.Data.DataColumn
        Private columnMiddleInitial1 As Global.System.Data.DataColumn
        Private columnLastName1 As Global.System.Data.DataColumn
        Private columnSuffix1 As Global.System.Data.DataColumn
        Private columnTitle2 As Global.System.Data.DataColumn
        Private columnFirstName2 As Global.System.Data.DataColumn
        Private columnMiddleInitial2 As Global.System.Data.DataColumn
        Private columnLastName2 As Global.System.Data.DataColumn
        Private columnSuffix2 As Global.System.Data.DataColumn
        ''' <summary>
        ''' Entity and DisplayName have no numbered twin, so there is one value of each per row.
        ''' </summary>
        Private columnEntity As Global.System.Data.DataColumn
        Private columnDisplayName As Global.System.Data.DataColumn
        ''' <summary>
        ''' This block is the current address: unit, two address lines, city, state, zip and
        ''' country. It has one copy per row. The prior address further down repeats the same shape
        ''' with a Prior prefix.
        ''' </summary>
        Private columnUnitNumber As Global.System.Data.DataColumn
        Private columnAddress1 As Global.System.Data.DataColumn
        Private columnAddress2 As Global.System.Data.DataColumn
        Private columnCity As Global.System.Data.DataColumn
        Private columnState As Global.System.Data.DataColumn
        Private columnZipCode As Global.System.Data.DataColumn
        Private columnCountry As Global.System.Data.DataColumn
        ''' <summary>
        ''' HomePhone and WorkPhone are single columns. Email has a numbered pair, and so do the
        ''' cell phones declared later.
        ''' </summary>
        Private columnHomePhone As Global.System.Data.DataColumn
        Private columnWorkPhone As Global.System.Data.DataColumn
        Private columnEmail1 As Global.System.Data.DataColumn
        Private columnEmail2 As Global.System.Data.DataColumn
        ''' <summary>
        ''' Each date of birth is paired with a separate ...Set column that is a column in its own
        ''' right. Code that writes DOB1 or DOB2 should keep the matching Set column in step.
        ''' </summary>
        Private columnDOB1 As Global.System.Data.DataColumn
        Private columnDOB2 As Global.System.Data.DataColumn
        Private columnDOB1Set As Global.System.Data.DataColumn
        Private columnDOB2Set As Global.System.Data.DataColumn
        ''' <summary>
        ''' These are numbered pairs, like the name and date-of-birth columns. AddressOnLicense has
        ''' no suffix, so there is one per row.
        ''' </summary>
        Private columnSSN1 As Global.System.Data.DataColumn
        Private columnSSN2 As Global.System.Data.DataColumn
        Private columnAddressOnLicense As Global.System.Data.DataColumn
        Private columnFormerLastNames1 As Global.System.Data.DataColumn
        Private columnFormerLastNames2 As Global.System.Data.DataColumn
        ''' <summary>
        ''' Height, weight, sex, eye colour and hair are all numbered pairs, each declared as its 1
        ''' field followed by its 2 field.
        ''' </summary>
        Private columnHeight1 As Global.System.Data.DataColumn
        Private columnHeight2 As Global.System.Data.DataColumn
        Private columnWeight1 As Global.System.Data.DataColumn
        Private columnWeight2 As Global.System.Data.DataColumn
        Private columnSex1 As Global.System.Data.DataColumn
        Private columnSex2 As Global.System.Data.DataColumn
        Private columnEyeColor1 As Global.System.Data.DataColumn
        Private columnEyeColor2 As Global.System.Data.DataColumn
        Private columnHair1 As Global.System.Data.DataColumn
        Private columnHair2 As Global.System.Data.DataColumn
        ''' <summary>
        ''' MaritalStatus, Smoker, Animals and AnimalInfo have no suffix, while USCitizen is a
        ''' numbered pair.
        ''' </summary>
        Private columnMaritalStatus As Global.System.Data.DataColumn
        Private columnUSCitizen1 As Global.System.Data.DataColumn
        Private columnUSCitizen2 As Global.System.Data.DataColumn
        Private columnSmoker As Global.System.Data.DataColumn
        Private columnAnimals As Global.System.Data.DataColumn
        Private columnAnimalInfo As Global.System.Data.DataColumn
        ''' <summary>
        ''' These are the current-residence columns: rent, apartment name, owner or manager name and
        ''' phone, and reason for leaving. They are mirrored field for field by the Prior...
        ''' residence columns below.
        ''' </summary>
        Private columnCurrentRent As Global.System.Data.DataColumn
        Private columnCurrentApartmentName As Global.System.Data.DataColumn
        Private columnCurrentOwnerManagerName As Global.System.Data.DataColumn
        Private columnCurrentOwnerManagerPhone As Global.System.Data.DataColumn
        Private columnCurrentReasonForLeaving As Global.System.Data.DataColumn
        ''' <summary>
        ''' This prior-residence block follows the current address and current-residence blocks in
        ''' the same order. The prior address's move-in and move-out dates are declared separately
        ''' near the end.
        ''' </summary>
        Private columnPriorUnitNumber As Global.System.Data.DataColumn
        Private columnPriorAddress1 As Global.System.Data.DataColumn
        Private columnPriorAddress2 As Global.System.Data.DataColumn
        Private columnPriorCity As Global.System.Data.DataColumn
        Private columnPriorState As Global.System.Data.DataColumn
        Private columnPriorZipCode As Global.System.Data.DataColumn
        Private columnPriorCountry As Global.System.Data.DataColumn
        Private columnPriorRent As Global.System.Data.DataColumn
        Private columnPriorApartmentName As Global.System.Data.DataColumn
        Private columnPriorOwnerManagerName As Global.System.Data.DataColumn
        Private columnPriorOwnerManagerPhone As Global.System.Data.DataColumn
        Private columnPriorReasonForLeaving As Global.System.Data.DataColumn
        ''' <summary>
        ''' This is the first current employer: name, address block, phone, position, monthly income
        ''' and supervisor name and phone. Its start date is declared with the other dates near the
        ''' end.
        ''' </summary>
        Private columnCurrentEmployer1 As Global.System.Data.DataColumn
        Private columnCurrentEmployer1Address1 As Global.System.Data.DataColumn
        Private columnCurrentEmployer1Address2 As Global.System.Data.DataColumn
        Private columnCurrentEmployer1City As Global.System.Data.DataColumn
        Private columnCurrentEmployer1State As Global.System.Data.DataColumn
        Private columnCurrentEmployer1ZipCode As Global.System.Data.DataColumn
        Private columnCurrentEmployer1Country As Global.System.Data.DataColumn
        Private columnCurrentEmployer1Phone As Global.System.Data.DataColumn
        Private columnCurrentEmployer1Position As Global.System.Data.DataColumn
        Private columnCurrentEmployer1MonthlyIncome As Global.System.Data.DataColumn
        Private columnCurrentEmployer1SupervisorName As Global.System.Data.DataColumn
        Private columnCurrentEmployer1SupervisorPhone As Global.System.Data.DataColumn
        ''' <summary>
        ''' The second current employer repeats the first one's columns in the same order with the
        ''' number 2 in place of 1.
        ''' </summary>
        Private columnCurrentEmployer2 As Global.System.Data.DataColumn
        Private columnCurrentEmployer2Address1 As Global.System.Data.DataColumn
        Private columnCurrentEmployer2Address2 As Global.System.Data.DataColumn
        Private columnCurrentEmployer2City As Global.System.Data.DataColumn
        Private columnCurrentEmployer2State As Global.System.Data.DataColumn
        Private columnCurrentEmployer2ZipCode As Global.System.Data.DataColumn
        Private columnCurrentEmployer2Country As Global.System.Data.DataColumn
        Private columnCurrentEmployer2Phone As Global.System.Data.DataColumn
        Private columnCurrentEmployer2Position As Global.System.Data.DataColumn
        Private columnCurrentEmployer2MonthlyIncome As Global.System.Data.DataColumn
        Private columnCurrentEmployer2SupervisorName As Global.System.Data.DataColumn
        Private columnCurrentEmployer2SupervisorPhone As Global.System.Data.DataColumn
        ''' <summary>
        ''' The prior employer has the same columns with no number. Its start and end dates are
        ''' declared near the end.
        ''' </summary>
        Private columnPriorEmployer As Global.System.Data.DataColumn
        Private columnPriorEmployerAddress1 As Global.System.Data.DataColumn
        Private columnPriorEmployerAddress2 As Global.System.Data.DataColumn
        Private columnPriorEmployerCity As Global.System.Data.DataColumn
        Private columnPriorEmployerState As Global.System.Data.DataColumn
        Private columnPriorEmployerZipCode As Global.System.Data.DataColumn
        Private columnPriorEmployerCountry As Global.System.Data.DataColumn
        Private columnPriorEmployerPhone As Global.System.Data.DataColumn
        Private columnPriorEmployerPosition As Global.System.Data.DataColumn
        Private columnPriorEmployerMonthlyIncome As Global.System.Data.DataColumn
        Private columnPriorEmployerSupervisorName As Global.System.Data.DataColumn
        Private columnPriorEmployerSupervisorPhone As Global.System.Data.DataColumn
        ''' <summary>
        ''' The bank is given by name, city, state and zip only, with no address lines or country,
        ''' unlike the other address blocks.
        ''' </summary>
        Private columnBankName As Global.System.Data.DataColumn
        Private columnBankCity As Global.System.Data.DataColumn
        Private columnBankState As Global.System.Data.DataColumn
        Private columnBankZipCode As Global.System.Data.DataColumn
        Private columnMajorCreditCards As Global.System.Data.DataColumn
        Private columnOtherIncome As Global.System.Data.DataColumn
        Private columnPastCreditProblems As Global.System.Data.DataColumn
        ''' <summary>
        ''' These are the history columns: eviction, early termination, bankruptcy, suits for rent
        ''' or damage, and felony conviction or pending. FelonyInfo is the single text column that
        ''' goes with them.
        ''' </summary>
        Private columnEvicted As Global.System.Data.DataColumn
        Private columnEarlyTermination As Global.System.Data.DataColumn
        Private columnBankruptcy As Global.System.Data.DataColumn
        Private columnSuedForRent As Global.System.Data.DataColumn
        Private columnSuedForDamage As Global.System.Data.DataColumn
        Private columnFelonyConviction As Global.System.Data.DataColumn
        Private columnFelonyPending As Global.System.Data.DataColumn
        Private columnFelonyInfo As Global.System.Data.DataColumn
        ''' <summary>
        ''' These are the referral columns: Referred together with agent and other-referrer details,
        ''' then SelfReferred with its source type and info.
        ''' </summary>
        Private columnReferred As Global.System.Data.DataColumn
        Private columnLocatorAgentCompanyName As Global.System.Data.DataColumn
        Private columnLocatorAgentName As Global.System.Data.DataColumn
        Private columnOtherReferredBy As Global.System.Data.DataColumn
        Private columnSelfReferred As Global.System.Data.DataColumn
        Private columnSelfReferredSourceType As Global.System.Data.DataColumn
        Private columnSelfReferredSourceInfo As Global.System.Data.DataColumn
        ''' <summary>
        ''' This emergency contact block has a single address line, unlike the main address blocks,
        ''' plus work, home and cell phones and a relationship.
        ''' </summary>
        Private columnEmergencyContactName As Global.System.Data.DataColumn
        Private columnEmergencyContactAddress As Global.System.Data.DataColumn
        Private columnEmergencyContactCity As Global.System.Data.DataColumn
        Private columnEmergencyContactState As Global.System.Data.DataColumn
        Private columnEmergencyContactZipCode As Global.System.Data.DataColumn
        Private columnEmergencyContactWorkPhone As Global.System.Data.DataColumn
        Private columnEmergencyContactHomePhone As Global.System.Data.DataColumn
        Private columnEmergencyContactCellPhone As Global.System.Data.DataColumn
        Private columnEmergencyContactRelationship As Global.System.Data.DataColumn
        Private columnEntryAffidavitPerson As Global.System.Data.DataColumn
        ''' <summary>
        ''' These are the row bookkeeping columns: a deleted flag, creation date and creator, and
        ''' last-modified date and modifier. IsDeleted is a column value, separate from a DataRow's
        ''' own Deleted state.
        ''' </summary>
        Private columnIsDeleted As Global.System.Data.DataColumn
        Private columnDateCreated As Global.System.Data.DataColumn
        Private columnCreatedBy As Global.System.Data.DataColumn
        Private columnLastModified As Global.System.Data.DataColumn
        Private columnModifiedBy As Global.System.Data.DataColumn
        ''' <summary>
        ''' These numbered pairs (cell phones, ID numbers, ID sources) are declared after the
        ''' bookkeeping columns. As noted above, that placement does not decide their position in
        ''' the table.
        ''' </summary>
        Private columnCellPhone1 As Global.System.Data.DataColumn
        Private columnCellPhone2 As Global.System.Data.DataColumn
        Private columnIDNumber1 As Global.System.Data.DataColumn
        Private columnIDNumber2 As Global.System.Data.DataColumn
        Private columnIDSource1 As Global.System.Data.DataColumn
        Private columnIDSource2 As Global.System.Data.DataColumn
        ''' <summary>
        ''' EntryAffidavitSpouse, Parent and Child sit apart from EntryAffidavitPerson, which is
        ''' declared earlier, but form one group with it.
        ''' </summary>
        Private columnEntryAffidavitSpouse As Global.System.Data.DataColumn
        Private columnEntryAffidavitParent As Global.System.Data.DataColumn
        Private columnEntryAffidavitChild As Global.System.Data.DataColumn
        ''' <summary>
        ''' The housing-type columns come first, followed by bedroom and bathroom counts as separate
        ''' columns per choice, for example Bathrooms1andHalf beside Bathrooms1 and Bathrooms2.
        ''' </summary>
        Private columnSingleFamily As Global.System.Data.DataColumn
        Private columnTownhome As Global.System.Data.DataColumn
        Private columnDuplex As Global.System.Data.DataColumn
        Private columnApartment As Global.System.Data.DataColumn
        Private columnCondo As Global.System.Data.DataColumn
        Private columnTransient As Global.System.Data.DataColumn
        Private columnStudio As Global.System.Data.DataColumn
        Private columnBedrooms1 As Global.System.Data.DataColumn
        Private columnBedrooms2 As Global.System.Data.DataColumn
        Private columnBedrooms3 As Global.System.Data.DataColumn
        Private columnBedrooms4 As Global.System.Data.DataColumn
        Private columnBathrooms1 As Global.System.Data.DataColumn
        Private columnBathrooms1andHalf As Global.System.Data.DataColumn
        Private columnBathrooms2 As Global.System.Data.DataColumn
        Private columnBathrooms3 As Global.System.Data.DataColumn
        ''' <summary>
        ''' These are the yard, parking count, parking type, pool, spa and gym columns. Each choice
        ''' is its own column rather than a single coded value.
        ''' </summary>
        Private columnYardFront As Global.System.Data.DataColumn
        Private columnYardBack As Global.System.Data.DataColumn
        Private columnYardFenced As Global.System.Data.DataColumn
        Private columnParking1 As Global.System.Data.DataColumn
        Private columnParking2 As Global.System.Data.DataColumn
        Private columnParking3 As Global.System.Data.DataColumn
        Private columnParkingTypeGarage As Global.System.Data.DataColumn
        Private columnParkingTypeCarport As Global.System.Data.DataColumn
        Private columnPoolPrivate As Global.System.Data.DataColumn
        Private columnPoolCommunity As Global.System.Data.DataColumn
        Private columnSpaPrivate As Global.System.Data.DataColumn
        Private columnSpaCommunity As Global.System.Data.DataColumn
        Private columnGym As Global.System.Data.DataColumn
        ''' <summary>
        ''' These date columns are declared last. They belong to the address and employer blocks
        ''' above but are kept apart from them in the field list.
        ''' </summary>
        Private columnCurrentAddressMoveInDate As Global.System.Data.DataColumn
        Private columnPriorAddressMoveInDate As Global.System.Data.DataColumn
        Private columnPriorAddressMoveOutDate As Global.System.Data.DataColumn
        Private columnCurrentEmployer1StartDate As Global.System.Data.DataColumn
        Private columnCurrentEmployer2StartDate As Global.System.Data.DataColumn
        Private columnPriorEmployerStartDate As Global.System.Data.DataColumn
        Private columnPriorEmployerEndDate As Global.System.Data.DataColumn

        ''' <summary>
        ''' Builds a table named "Applicants". BeginInit and EndInit frame InitClass here the same
        ''' way the set's constructor frames its own InitClass.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            ' This name is the key Clone uses to find the table in a copied set, so it must match
            ' the string used there.
            Me.TableName = "Applicants"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Counts the entries in Rows. That includes rows marked deleted until changes are
        ''' accepted, and excludes rows from NewApplicantsRow that have not been added yet.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Typed access by position. Every row in this table comes from NewRowFromBuilder, so the
        ''' cast succeeds; an index outside 0 to Count - 1 throws from Rows.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As ApplicantsRow
            Get
                Return CType(Me.Rows(index), ApplicantsRow)
            End Get
        End Property

        ''' <summary>
        ''' Each ...Column property returns the column object, not a value. A row can be read or
        ''' written by passing that object to its indexer, which avoids a lookup by column name.
        ''' </summary>
        Public ReadOnly Property ApplicantIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnApplicantID
            End Get
        End Property
        Public ReadOnly Property Title1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnTitle1
            End Get
        End Property
        Public ReadOnly Property FirstName1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnFirstName1
            End Get
        End Property
        Public ReadOnly Property MiddleInitial1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnMiddleInitial1
            End Get
        End Property
        Public ReadOnly Property LastName1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnLastName1
            End Get
        End Property
        Public ReadOnly Property Suffix1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnSuffix1
            End Get
        End Property
        Public ReadOnly Property Title2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnTitle2
            End Get
        End Property
        Public ReadOnly Property FirstName2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnFirstName2
            End Get
        End Property
        Public ReadOnly Property MiddleInitial2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnMiddleInitial2
            End Get
        End Property
        Public ReadOnly Property LastName2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnLastName2
            End Get
        End Property
        Public ReadOnly Property Suffix2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnSuffix2
            End Get
        End Property
        Public ReadOnly Property EntityColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEntity
            End Get
        End Property
        Public ReadOnly Property DisplayNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDisplayName
            End Get
        End Property
        Public ReadOnly Property UnitNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUnitNumber
            End Get
        End Property
        Public ReadOnly Property Address1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnAddress1
            End Get
        End Property
        Public ReadOnly Property Address2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnAddress2
            End Get
        End Property
        Public ReadOnly Property CityColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCity
            End Get
        End Property
        Public ReadOnly Property StateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnState
            End Get
        End Property
        Public ReadOnly Property ZipCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnZipCode
            End Get
        End Property
        Public ReadOnly Property CountryColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCountry
            End Get
        End Property
        Public ReadOnly Property HomePhoneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHomePhone
            End Get
        End Property
        Public ReadOnly Property WorkPhoneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWorkPhone
            End Get
        End Property
        Public ReadOnly Property Email1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmail1
            End Get
        End Property
        Public ReadOnly Property Email2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmail2
            End Get
        End Property
        ''' <summary>
        ''' The date-of-birth and Set columns are exposed as four separate properties, so code that
        ''' handles one pair member needs the matching pair property too.
        ''' </summary>
        Public ReadOnly Property DOB1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOB1
            End Get
        End Property
        Public ReadOnly Property DOB2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOB2
            End Get
        End Property
        Public ReadOnly Property DOB1SetColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOB1Set
            End Get
        End Property
        Public ReadOnly Property DOB2SetColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOB2Set
            End Get
        End Property
        ''' <summary>
        ''' Like the other properties here, these return the field as it stands. They return Nothing
        ''' if the field was never assigned.
        ''' </summary>
        Public ReadOnly Property SSN1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnSSN1
            End Get
        End Property
        Public ReadOnly Property SSN2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnSSN2
            End Get
        End Property
        Public ReadOnly Property AddressOnLicenseColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAddressOnLicense
            End Get
        End Property
        Public ReadOnly Property FormerLastNames1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnFormerLastNames1
            End Get
        End Property
        Public ReadOnly Property FormerLastNames2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnFormerLastNames2
            End Get
        End Property
        Public ReadOnly Property Height1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnHeight1
            End Get
        End Property
        Public ReadOnly Property Height2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnHeight2
            End Get
        End Property
        Public ReadOnly Property Weight1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnWeight1
            End Get
        End Property
        Public ReadOnly Property Weight2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnWeight2
            End Get
        End Property
        Public ReadOnly Property Sex1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnSex1
            End Get
        End Property
        Public ReadOnly Property Sex2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnSex2
            End Get
        End Property
        Public ReadOnly Property EyeColor1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnEyeColor1
            End Get
        End Property
        Public ReadOnly Property EyeColor2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnEyeColor2
            End Get
        End Property
        Public ReadOnly Property Hair1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnHair1
            End Get
        End Property
        Public ReadOnly Property Hair2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnHair2
            End Get
        End Property
        ''' <summary>
        ''' MaritalStatusColumn has no numbered twin, so code that loops over pairs must handle it
        ''' on its own.
        ''' </summary>
        Public ReadOnly Property MaritalStatusColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMaritalStatus
            End Get
        End Property
        Public ReadOnly Property USCitizen1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnUSCitizen1
            End Get
        End Property
        Public ReadOnly Property USCitizen2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnUSCitizen2
            End Get
        End Property
        Public ReadOnly Property SmokerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSmoker
            End Get
        End Property
        Public ReadOnly Property AnimalsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAnimals
            End Get
        End Property
        Public ReadOnly Property AnimalInfoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAnimalInfo
            End Get
        End Property
        Public ReadOnly Property CurrentRentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCurrentRent
            End Get
        End Property
        Public ReadOnly Property CurrentApartmentNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCurrentApartmentName
            End Get
        End Property
        Public ReadOnly Property CurrentOwnerManagerNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCurrentOwnerManagerName
            End Get
        End Property
        Public ReadOnly Property CurrentOwnerManagerPhoneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCurrentOwnerManagerPhone
            End Get
        End Property
        Public ReadOnly Property CurrentReasonForLeavingColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCurrentReasonForLeaving
            End Get
        End Property
        Public ReadOnly Property PriorUnitNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPriorUnitNumber
            End Get
        End Property
        Public ReadOnly Property PriorAddress1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPriorAddress1
            End Get
        End Property
        Public ReadOnly Property PriorAddress2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPriorAddress2
            End Get
        End Property
        Public ReadOnly Property PriorCityColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPriorCity
            End Get
        End Property
        Public ReadOnly Property PriorStateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPriorState
            End Get
        End Property
        Public ReadOnly Property PriorZipCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPriorZipCode
            End Get
        End Property
        Public ReadOnly Property PriorCountryColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPriorCountry
            End Get
        End Property
        Public ReadOnly Property PriorRentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPriorRent
            End Get
        End Property
        Public ReadOnly Property PriorApartmentNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPriorApartmentName
            End Get
        End Property
        Public ReadOnly Property PriorOwnerManagerNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPriorOwnerManagerName
            End Get
        End Property
        Public ReadOnly Property PriorOwnerManagerPhoneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPriorOwnerManagerPhone
            End Get
        End Property
        Public ReadOnly Property PriorReasonForLeavingColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPriorReasonForLeaving
            End Get
        End Property
        ''' <summary>
        ''' These are the employer column properties in declaration order: first employer, second
        ''' employer, then prior employer.
        ''' </summary>
        Public ReadOnly Property CurrentEmployer1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCurrentEmployer1
            End Get
        End Property
        Public ReadOnly Property CurrentEmployer1Address1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCurrentEmployer1Address1
            End Get
        End Property
        Public ReadOnly Property CurrentEmployer1Address2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCurrentEmployer1Address2
            End Get
        End Property
        Public ReadOnly Property CurrentEmployer1CityColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCurrentEmployer1City
            End Get
        End Property
        Public ReadOnly Property CurrentEmployer1StateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCurrentEmployer1State
            End Get
        End Property
        Public ReadOnly Property CurrentEmployer1ZipCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCurrentEmployer1ZipCode
            End Get
        End Property
        Public ReadOnly Property CurrentEmployer1CountryColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCurrentEmployer1Country
            End Get
        End Property
        Public ReadOnly Property CurrentEmployer1PhoneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCurrentEmployer1Phone
            End Get
        End Property
        Public ReadOnly Property CurrentEmployer1PositionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCurrentEmployer1Position
            End Get
        End Property
        Public ReadOnly Property CurrentEmployer1MonthlyIncomeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCurrentEmployer1MonthlyIncome
            End Get
        End Property
        Public ReadOnly Property CurrentEmployer1SupervisorNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCurrentEmployer1SupervisorName
            End Get
        End Property
        Public ReadOnly Property CurrentEmployer1SupervisorPhoneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCurrentEmployer1SupervisorPhone
            End Get
        End Property
        Public ReadOnly Property CurrentEmployer2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCurrentEmployer2
            End Get
        End Property
        Public ReadOnly Property CurrentEmployer2Address1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCurrentEmployer2Address1
            End Get
        End Property
        Public ReadOnly Property CurrentEmployer2Address2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCurrentEmployer2Address2
            End Get
        End Property
        Public ReadOnly Property CurrentEmployer2CityColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCurrentEmployer2City
            End Get
        End Property
        Public ReadOnly Property CurrentEmployer2StateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCurrentEmployer2State
            End Get
        End Property
        Public ReadOnly Property CurrentEmployer2ZipCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCurrentEmployer2ZipCode
            End Get
        End Property
        Public ReadOnly Property CurrentEmployer2CountryColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCurrentEmployer2Country
            End Get
        End Property
        Public ReadOnly Property CurrentEmployer2PhoneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCurrentEmployer2Phone
            End Get
        End Property
        Public ReadOnly Property CurrentEmployer2PositionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCurrentEmployer2Position
            End Get
        End Property
        Public ReadOnly Property CurrentEmployer2MonthlyIncomeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCurrentEmployer2MonthlyIncome
            End Get
        End Property
        Public ReadOnly Property CurrentEmployer2SupervisorNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCurrentEmployer2SupervisorName
            End Get
        End Property
        Public ReadOnly Property CurrentEmployer2SupervisorPhoneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCurrentEmployer2SupervisorPhone
            End Get
        End Property
        Public ReadOnly Property PriorEmployerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPriorEmployer
            End Get
        End Property
        Public ReadOnly Property PriorEmployerAddress1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPriorEmployerAddress1
            End Get
        End Property
        Public ReadOnly Property PriorEmployerAddress2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPriorEmployerAddress2
            End Get
        End Property
        Public ReadOnly Property PriorEmployerCityColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPriorEmployerCity
            End Get
        End Property
        Public ReadOnly Property PriorEmployerStateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPriorEmployerState
            End Get
        End Property
        Public ReadOnly Property PriorEmployerZipCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPriorEmployerZipCode
            End Get
        End Property
        Public ReadOnly Property PriorEmployerCountryColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPriorEmployerCountry
            End Get
        End Property
        Public ReadOnly Property PriorEmployerPhoneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPriorEmployerPhone
            End Get
        End Property
        Public ReadOnly Property PriorEmployerPositionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPriorEmployerPosition
            End Get
        End Property
        Public ReadOnly Property PriorEmployerMonthlyIncomeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPriorEmployerMonthlyIncome
            End Get
        End Property
        Public ReadOnly Property PriorEmployerSupervisorNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPriorEmployerSupervisorName
            End Get
        End Property
        Public ReadOnly Property PriorEmployerSupervisorPhoneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPriorEmployerSupervisorPhone
            End Get
        End Property
        ''' <summary>
        ''' There are four bank column properties, matching the four bank fields. There are no
        ''' address-line or country properties for the bank.
        ''' </summary>
        Public ReadOnly Property BankNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBankName
            End Get
        End Property
        Public ReadOnly Property BankCityColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBankCity
            End Get
        End Property
        Public ReadOnly Property BankStateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBankState
            End Get
        End Property
        Public ReadOnly Property BankZipCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBankZipCode
            End Get
        End Property
        Public ReadOnly Property MajorCreditCardsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMajorCreditCards
            End Get
        End Property
        Public ReadOnly Property OtherIncomeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOtherIncome
            End Get
        End Property
        Public ReadOnly Property PastCreditProblemsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPastCreditProblems
            End Get
        End Property
        Public ReadOnly Property EvictedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEvicted
            End Get
        End Property
        Public ReadOnly Property EarlyTerminationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEarlyTermination
            End Get
        End Property
        Public ReadOnly Property BankruptcyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBankruptcy
            End Get
        End Property
        Public ReadOnly Property SuedForRentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSuedForRent
            End Get
        End Property
        Public ReadOnly Property SuedForDamageColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSuedForDamage
            End Get
        End Property
        Public ReadOnly Property FelonyConvictionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFelonyConviction
            End Get
        End Property
        Public ReadOnly Property FelonyPendingColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFelonyPending
            End Get
        End Property
        Public ReadOnly Property FelonyInfoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFelonyInfo
            End Get
        End Property
        Public ReadOnly Property ReferredColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnReferred
            End Get
        End Property
        Public ReadOnly Property LocatorAgentCompanyNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLocatorAgentCompanyName
            End Get
        End Property
        Public ReadOnly Property LocatorAgentNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLocatorAgentName
            End Get
        End Property
        Public ReadOnly Property OtherReferredByColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOtherReferredBy
            End Get
        End Property
        Public ReadOnly Property SelfReferredColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSelfReferred
            End Get
        End Property
        Public ReadOnly Property SelfReferredSourceTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSelfReferredSourceType
            End Get
        End Property
        Public ReadOnly Property SelfReferredSourceInfoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSelfReferredSourceInfo
            End Get
        End Property
        Public ReadOnly Property EmergencyContactNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmergencyContactName
            End Get
        End Property
        Public ReadOnly Property EmergencyContactAddressColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmergencyContactAddress
            End Get
        End Property
        Public ReadOnly Property EmergencyContactCityColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmergencyContactCity
            End Get
        End Property
        Public ReadOnly Property EmergencyContactStateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmergencyContactState
            End Get
        End Property
        Public ReadOnly Property EmergencyContactZipCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmergencyContactZipCode
            End Get
        End Property
        Public ReadOnly Property EmergencyContactWorkPhoneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmergencyContactWorkPhone
            End Get
        End Property
        Public ReadOnly Property EmergencyContactHomePhoneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmergencyContactHomePhone
            End Get
        End Property
        Public ReadOnly Property EmergencyContactCellPhoneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmergencyContactCellPhone
            End Get
        End Property
        Public ReadOnly Property EmergencyContactRelationshipColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmergencyContactRelationship
            End Get
        End Property
        Public ReadOnly Property EntryAffidavitPersonColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEntryAffidavitPerson
            End Get
        End Property
        ''' <summary>
        ''' The bookkeeping column properties expose IsDeleted and the created and modified columns.
        ''' Setting IsDeleted on a row does not remove the row from Rows.
        ''' </summary>
        Public ReadOnly Property IsDeletedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIsDeleted
            End Get
        End Property
        Public ReadOnly Property DateCreatedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDateCreated
            End Get
        End Property
        Public ReadOnly Property CreatedByColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCreatedBy
            End Get
        End Property
        Public ReadOnly Property LastModifiedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLastModified
            End Get
        End Property
        Public ReadOnly Property ModifiedByColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnModifiedBy
            End Get
        End Property
        ''' <summary>
        ''' These properties for the numbered pairs declared late in the list work exactly like the
        ''' earlier ones.
        ''' </summary>
        Public ReadOnly Property CellPhone1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCellPhone1
            End Get
        End Property
        Public ReadOnly Property CellPhone2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCellPhone2
            End Get
        End Property
        Public ReadOnly Property IDNumber1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnIDNumber1
            End Get
        End Property
        Public ReadOnly Property IDNumber2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnIDNumber2
            End Get
        End Property
        Public ReadOnly Property IDSource1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnIDSource1
            End Get
        End Property
        Public ReadOnly Property IDSource2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnIDSource2
            End Get
        End Property
        Public ReadOnly Property EntryAffidavitSpouseColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEntryAffidavitSpouse
            End Get
        End Property
        Public ReadOnly Property EntryAffidavitParentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEntryAffidavitParent
            End Get
        End Property
        Public ReadOnly Property EntryAffidavitChildColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEntryAffidavitChild
            End Get
        End Property
        ''' <summary>
        ''' The housing and amenity column properties are one per choice, matching the
        ''' one-column-per-choice layout of the fields.
        ''' </summary>
        Public ReadOnly Property SingleFamilyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSingleFamily
            End Get
        End Property
        Public ReadOnly Property TownhomeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTownhome
            End Get
        End Property
        Public ReadOnly Property DuplexColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDuplex
            End Get
        End Property
        Public ReadOnly Property ApartmentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnApartment
            End Get
        End Property
        Public ReadOnly Property CondoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCondo
            End Get
        End Property
        Public ReadOnly Property TransientColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTransient
            End Get
        End Property
        Public ReadOnly Property StudioColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStudio
            End Get
        End Property
        Public ReadOnly Property Bedrooms1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnBedrooms1
            End Get
        End Property
        Public ReadOnly Property Bedrooms2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnBedrooms2
            End Get
        End Property
        Public ReadOnly Property Bedrooms3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnBedrooms3
            End Get
        End Property
        Public ReadOnly Property Bedrooms4Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnBedrooms4
            End Get
        End Property
        Public ReadOnly Property Bathrooms1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnBathrooms1
            End Get
        End Property
        Public ReadOnly Property Bathrooms1andHalfColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBathrooms1andHalf
            End Get
        End Property
        Public ReadOnly Property Bathrooms2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnBathrooms2
            End Get
        End Property
        Public ReadOnly Property Bathrooms3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnBathrooms3
            End Get
        End Property
        Public ReadOnly Property YardFrontColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnYardFront
            End Get
        End Property
        Public ReadOnly Property YardBackColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnYardBack
            End Get
        End Property
        Public ReadOnly Property YardFencedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnYardFenced
            End Get
        End Property
        Public ReadOnly Property Parking1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnParking1
            End Get
        End Property
        Public ReadOnly Property Parking2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnParking2
            End Get
        End Property
        Public ReadOnly Property Parking3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnParking3
            End Get
        End Property
        Public ReadOnly Property ParkingTypeGarageColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnParkingTypeGarage
            End Get
        End Property
        Public ReadOnly Property ParkingTypeCarportColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnParkingTypeCarport
            End Get
        End Property
        Public ReadOnly Property PoolPrivateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPoolPrivate
            End Get
        End Property
        Public ReadOnly Property PoolCommunityColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPoolCommunity
            End Get
        End Property
        Public ReadOnly Property SpaPrivateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSpaPrivate
            End Get
        End Property
        Public ReadOnly Property SpaCommunityColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSpaCommunity
            End Get
        End Property
        Public ReadOnly Property GymColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnGym
            End Get
        End Property
        ''' <summary>
        ''' These are the date column properties for the address and employer dates declared at the
        ''' end of the field list.
        ''' </summary>
        Public ReadOnly Property CurrentAddressMoveInDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCurrentAddressMoveInDate
            End Get
        End Property
        Public ReadOnly Property PriorAddressMoveInDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPriorAddressMoveInDate
            End Get
        End Property
        Public ReadOnly Property PriorAddressMoveOutDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPriorAddressMoveOutDate
            End Get
        End Property
        Public ReadOnly Property CurrentEmployer1StartDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCurrentEmployer1StartDate
            End Get
        End Property
        Public ReadOnly Property CurrentEmployer2StartDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCurrentEmployer2StartDate
            End Get
        End Property
        Public ReadOnly Property PriorEmployerStartDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPriorEmployerStartDate
            End Get
        End Property
        Public ReadOnly Property PriorEmployerEndDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPriorEmployerEndDate
            End Get
        End Property

        ''' <summary>
        ''' Returns a new row with this table's columns, typed as ApplicantsRow. The row is not in
        ''' Rows until it is added, so Count and the indexer do not see it before then.
        ''' </summary>
        Public Function NewApplicantsRow() As ApplicantsRow
            ' NewRow goes through NewRowFromBuilder below, which is why this cast to ApplicantsRow
            ' succeeds.
            Return CType(Me.NewRow(), ApplicantsRow)
        End Function

        ''' <summary>
        ''' The table calls this whenever it needs a row object. Returning ApplicantsRow here is
        ''' what makes every row in this table typed, and what lets the indexer and NewApplicantsRow
        ''' cast freely.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ApplicantsRow(builder)
        End Function

        ''' <summary>
        ''' Tells the base table which row type it holds, so the row arrays it builds are of
        ''' ApplicantsRow and match the rows from NewRowFromBuilder.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ApplicantsRow)
        End Function

    End Class

    Partial Public Class ApplicantsRow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' Friend, so only code in this assembly can construct a row, and the table does so with a
        ''' builder it supplies.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' Keeps the owning table as its typed class, so the row can reach the table's column
            ' properties without casting each time. Me.Table is available here because the base
            ' constructor has already run.
            Me.tableApplicants = CType(Me.Table, ApplicantsDataTable)
        End Sub
    End Class
End Class
