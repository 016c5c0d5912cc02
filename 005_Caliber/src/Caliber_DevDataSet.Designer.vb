Option Strict Off
Option Explicit On

Partial Public Class Caliber_DevDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class ApplicantsDataTable
        Inherits Global.System.Data.TypedTableBase(Of ApplicantsRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overloads Function AddApplicantsRow( _
                    ByVal Title1 As String,  _
                    ByVal FirstName1 As String,  _
                    ByVal MiddleInitial1 As String,  _
                    ByVal LastName1 As String,  _
                    ByVal Suffix1 As String,  _
                    ByVal Title2 As String,  _
                    ByVal FirstName2 As String,  _
                    ByVal MiddleInitial2 As String,  _
                    ByVal LastName2 As String,  _
                    ByVal Suffix2 As String,  _
                    ByVal Entity As String,  _
                    ByVal DisplayName As String,  _
                    ByVal UnitNumber As String,  _
                    ByVal Address1 As String,  _
                    ByVal Address2 As String,  _
                    ByVal City As String,  _
                    ByVal State As String,  _
                    ByVal ZipCode As String,  _
                    ByVal Country As String,  _
                    ByVal HomePhone As String,  _
                    ByVal WorkPhone As String,  _
                    ByVal Email1 As String,  _
                    ByVal Email2 As String,  _
                    ByVal DOB1 As Date,  _
                    ByVal DOB2 As Date,  _
                    ByVal DOB1Set As Boolean,  _
                    ByVal DOB2Set As Boolean,  _
                    ByVal SSN1 As String,  _
                    ByVal SSN2 As String,  _
                    ByVal AddressOnLicense As String,  _
                    ByVal FormerLastNames1 As String,  _
                    ByVal FormerLastNames2 As String,  _
                    ByVal Height1 As String,  _
                    ByVal Height2 As String,  _
                    ByVal Weight1 As String,  _
                    ByVal Weight2 As String,  _
                    ByVal Sex1 As String,  _
                    ByVal Sex2 As String,  _
                    ByVal EyeColor1 As String,  _
                    ByVal EyeColor2 As String,  _
                    ByVal Hair1 As String,  _
                    ByVal Hair2 As String,  _
                    ByVal MaritalStatus As Integer,  _
                    ByVal USCitizen1 As Boolean,  _
                    ByVal USCitizen2 As Boolean,  _
                    ByVal Smoker As Boolean,  _
                    ByVal Animals As Boolean,  _
                    ByVal AnimalInfo As String,  _
                    ByVal CurrentRent As Decimal,  _
                    ByVal CurrentApartmentName As String,  _
                    ByVal CurrentOwnerManagerName As String,  _
                    ByVal CurrentOwnerManagerPhone As String,  _
                    ByVal CurrentReasonForLeaving As String,  _
                    ByVal PriorUnitNumber As String,  _
                    ByVal PriorAddress1 As String,  _
                    ByVal PriorAddress2 As String,  _
                    ByVal PriorCity As String,  _
                    ByVal PriorState As String,  _
                    ByVal PriorZipCode As String,  _
                    ByVal PriorCountry As String,  _
                    ByVal PriorRent As Decimal,  _
                    ByVal PriorApartmentName As String,  _
                    ByVal PriorOwnerManagerName As String,  _
                    ByVal PriorOwnerManagerPhone As String,  _
                    ByVal PriorReasonForLeaving As String,  _
                    ByVal CurrentEmployer1 As String,  _
                    ByVal CurrentEmployer1Address1 As String,  _
                    ByVal CurrentEmployer1Address2 As String,  _
                    ByVal CurrentEmployer1City As String,  _
                    ByVal CurrentEmployer1State As String,  _
                    ByVal CurrentEmployer1ZipCode As String,  _
                    ByVal CurrentEmployer1Country As String,  _
                    ByVal CurrentEmployer1Phone As String,  _
                    ByVal CurrentEmployer1Position As String,  _
                    ByVal CurrentEmployer1MonthlyIncome As Decimal,  _
                    ByVal CurrentEmployer1SupervisorName As String,  _
                    ByVal CurrentEmployer1SupervisorPhone As String,  _
                    ByVal CurrentEmployer2 As String,  _
                    ByVal CurrentEmployer2Address1 As String,  _
                    ByVal CurrentEmployer2Address2 As String,  _
                    ByVal CurrentEmployer2City As String,  _
                    ByVal CurrentEmployer2State As String,  _
                    ByVal CurrentEmployer2ZipCode As String,  _
                    ByVal CurrentEmployer2Country As String,  _
                    ByVal CurrentEmployer2Phone As String,  _
                    ByVal CurrentEmployer2Position As String,  _
                    ByVal CurrentEmployer2MonthlyIncome As Decimal,  _
                    ByVal CurrentEmployer2SupervisorName As String,  _
                    ByVal CurrentEmployer2SupervisorPhone As String,  _
                    ByVal PriorEmployer As String,  _
                    ByVal PriorEmployerAddress1 As String,  _
                    ByVal PriorEmployerAddress2 As String,  _
                    ByVal PriorEmployerCity As String,  _
                    ByVal PriorEmployerState As String,  _
                    ByVal PriorEmployerZipCode As String,  _
                    ByVal PriorEmployerCountry As String,  _
                    ByVal PriorEmployerPhone As String,  _
                    ByVal PriorEmployerPosition As String,  _
                    ByVal PriorEmployerMonthlyIncome As Decimal,  _
                    ByVal PriorEmployerSupervisorName As String,  _
                    ByVal PriorEmployerSupervisorPhone As String,  _
                    ByVal BankName As String,  _
                    ByVal BankCity As String,  _
                    ByVal BankState As String,  _
                    ByVal BankZipCode As String,  _
                    ByVal MajorCreditCards As String,  _
                    ByVal OtherIncome As String,  _
                    ByVal PastCreditProblems As String,  _
                    ByVal Evicted As Boolean,  _
                    ByVal EarlyTermination As Boolean,  _
                    ByVal Bankruptcy As Boolean,  _
                    ByVal SuedForRent As Boolean,  _
                    ByVal SuedForDamage As Boolean,  _
                    ByVal FelonyConviction As Boolean,  _
                    ByVal FelonyPending As Boolean,  _
                    ByVal FelonyInfo As String,  _
                    ByVal Referred As Boolean,  _
                    ByVal LocatorAgentCompanyName As String,  _
                    ByVal LocatorAgentName As String,  _
                    ByVal OtherReferredBy As String,  _
                    ByVal SelfReferred As Boolean,  _
                    ByVal SelfReferredSourceType As Integer,  _
                    ByVal SelfReferredSourceInfo As String,  _
                    ByVal EmergencyContactName As String,  _
                    ByVal EmergencyContactAddress As String,  _
                    ByVal EmergencyContactCity As String,  _
                    ByVal EmergencyContactState As String,  _
                    ByVal EmergencyContactZipCode As String,  _
                    ByVal EmergencyContactWorkPhone As String,  _
                    ByVal EmergencyContactHomePhone As String,  _
                    ByVal EmergencyContactCellPhone As String,  _
                    ByVal EmergencyContactRelationship As String,  _
                    ByVal EntryAffidavitPerson As Boolean,  _
                    ByVal IsDeleted As Boolean,  _
                    ByVal DateCreated As Date,  _
                    ByVal CreatedBy As Integer,  _
                    ByVal LastModified As Date,  _
                    ByVal ModifiedBy As Integer,  _
                    ByVal CellPhone1 As String,  _
                    ByVal CellPhone2 As String,  _
                    ByVal IDNumber1 As String,  _
                    ByVal IDNumber2 As String,  _
                    ByVal IDSource1 As String,  _
                    ByVal IDSource2 As String,  _
                    ByVal EntryAffidavitSpouse As Boolean,  _
                    ByVal EntryAffidavitParent As Boolean,  _
                    ByVal EntryAffidavitChild As Boolean,  _
                    ByVal SingleFamily As Boolean,  _
                    ByVal Townhome As Boolean,  _
                    ByVal Duplex As Boolean,  _
                    ByVal Apartment As Boolean,  _
                    ByVal Condo As Boolean,  _
                    ByVal Transient As Boolean,  _
                    ByVal Studio As Boolean,  _
                    ByVal Bedrooms1 As Boolean,  _
                    ByVal Bedrooms2 As Boolean,  _
                    ByVal Bedrooms3 As Boolean,  _
                    ByVal Bedrooms4 As Boolean,  _
                    ByVal Bathrooms1 As Boolean,  _
                    ByVal Bathrooms1andHalf As Boolean,  _
                    ByVal Bathrooms2 As Boolean,  _
                    ByVal Bathrooms3 As Boolean,  _
                    ByVal YardFront As Boolean,  _
                    ByVal YardBack As Boolean,  _
                    ByVal YardFenced As Boolean,  _
                    ByVal Parking1 As Boolean,  _
                    ByVal Parking2 As Boolean,  _
                    ByVal Parking3 As Boolean,  _
                    ByVal ParkingTypeGarage As Boolean,  _
                    ByVal ParkingTypeCarport As Boolean,  _
                    ByVal PoolPrivate As Boolean,  _
                    ByVal PoolCommunity As Boolean,  _
                    ByVal SpaPrivate As Boolean,  _
                    ByVal SpaCommunity As Boolean,  _
                    ByVal Gym As Boolean,  _
                    ByVal CurrentAddressMoveInDate As Date,  _
                    ByVal PriorAddressMoveInDate As Date,  _
                    ByVal PriorAddressMoveOutDate As Date,  _
                    ByVal CurrentEmployer1StartDate As Date,  _
                    ByVal CurrentEmployer2StartDate As Date,  _
                    ByVal PriorEmployerStartDate As Date,  _
                    ByVal PriorEmployerEndDate As Date) As ApplicantsRow
            Dim rowApplicantsRow As ApplicantsRow = CType(Me.NewRow,ApplicantsRow)
            Dim columnValuesArray() As Object = New Object() {Nothing, Title1, FirstName1, MiddleInitial1, LastName1, Suffix1, Title2, FirstName2, MiddleInitial2, LastName2, Suffix2, Entity, DisplayName, UnitNumber, Address1, Address2, City, State, ZipCode, Country, HomePhone, WorkPhone, Email1, Email2, DOB1, DOB2, DOB1Set, DOB2Set, SSN1, SSN2, AddressOnLicense, FormerLastNames1, FormerLastNames2, Height1, Height2, Weight1, Weight2, Sex1, Sex2, EyeColor1, EyeColor2, Hair1, Hair2, MaritalStatus, USCitizen1, USCitizen2, Smoker, Animals, AnimalInfo, CurrentRent, CurrentApartmentName, CurrentOwnerManagerName, CurrentOwnerManagerPhone, CurrentReasonForLeaving, PriorUnitNumber, PriorAddress1, PriorAddress2, PriorCity, PriorState, PriorZipCode, PriorCountry, PriorRent, PriorApartmentName, PriorOwnerManagerName, PriorOwnerManagerPhone, PriorReasonForLeaving, CurrentEmployer1, CurrentEmployer1Address1, CurrentEmployer1Address2, CurrentEmployer1City, CurrentEmployer1State, CurrentEmployer1ZipCode, CurrentEmployer1Country, CurrentEmployer1Phone, CurrentEmployer1Position, CurrentEmployer1MonthlyIncome, CurrentEmployer1SupervisorName, CurrentEmployer1SupervisorPhone, CurrentEmployer2, CurrentEmployer2Address1, CurrentEmployer2Address2, CurrentEmployer2City, CurrentEmployer2State, CurrentEmployer2ZipCode, CurrentEmployer2Country, CurrentEmployer2Phone, CurrentEmployer2Position, CurrentEmployer2MonthlyIncome, CurrentEmployer2SupervisorName, CurrentEmployer2SupervisorPhone, PriorEmployer, PriorEmployerAddress1, PriorEmployerAddress2, PriorEmployerCity, PriorEmployerState, PriorEmployerZipCode, PriorEmployerCountry, PriorEmployerPhone, PriorEmployerPosition, PriorEmployerMonthlyIncome, PriorEmployerSupervisorName, PriorEmployerSupervisorPhone, BankName, BankCity, BankState, BankZipCode, MajorCreditCards, OtherIncome, PastCreditProblems, Evicted, EarlyTermination, Bankruptcy, SuedForRent, SuedForDamage, FelonyConviction, FelonyPending, FelonyInfo, Referred, LocatorAgentCompanyName, LocatorAgentName, OtherReferredBy, SelfReferred, SelfReferredSourceType, SelfReferredSourceInfo, EmergencyContactName, EmergencyContactAddress, EmergencyContactCity, EmergencyContactState, EmergencyContactZipCode, EmergencyContactWorkPhone, EmergencyContactHomePhone, EmergencyContactCellPhone, EmergencyContactRelationship, EntryAffidavitPerson, IsDeleted, DateCreated, CreatedBy, LastModified, ModifiedBy, CellPhone1, CellPhone2, IDNumber1, IDNumber2, IDSource1, IDSource2, EntryAffidavitSpouse, EntryAffidavitParent, EntryAffidavitChild, SingleFamily, Townhome, Duplex, Apartment, Condo, Transient, Studio, Bedrooms1, Bedrooms2, Bedrooms3, Bedrooms4, Bathrooms1, Bathrooms1andHalf, Bathrooms2, Bathrooms3, YardFront, YardBack, YardFenced, Parking1, Parking2, Parking3, ParkingTypeGarage, ParkingTypeCarport, PoolPrivate, PoolCommunity, SpaPrivate, SpaCommunity, Gym, CurrentAddressMoveInDate, PriorAddressMoveInDate, PriorAddressMoveOutDate, CurrentEmployer1StartDate, CurrentEmployer2StartDate, PriorEmployerStartDate, PriorEmployerEndDate}
            rowApplicantsRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowApplicantsRow)
            Return rowApplicantsRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function FindByApplicantID(ByVal ApplicantID As Integer) As ApplicantsRow
            Return CType(Me.Rows.Find(New Object() {ApplicantID}),ApplicantsRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As ApplicantsDataTable = CType(MyBase.Clone,ApplicantsDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New ApplicantsDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnApplicantID = MyBase.Columns("ApplicantID")
            Me.columnTitle1 = MyBase.Columns("Title1")
            Me.columnFirstName1 = MyBase.Columns("FirstName1")
            Me.columnMiddleInitial1 = MyBase.Columns("MiddleInitial1")
            Me.columnLastName1 = MyBase.Columns("LastName1")
            Me.columnSuffix1 = MyBase.Columns("Suffix1")
            Me.columnTitle2 = MyBase.Columns("Title2")
            Me.columnFirstName2 = MyBase.Columns("FirstName2")
            Me.columnMiddleInitial2 = MyBase.Columns("MiddleInitial2")
            Me.columnLastName2 = MyBase.Columns("LastName2")
            Me.columnSuffix2 = MyBase.Columns("Suffix2")
            Me.columnEntity = MyBase.Columns("Entity")
            Me.columnDisplayName = MyBase.Columns("DisplayName")
            Me.columnUnitNumber = MyBase.Columns("UnitNumber")
            Me.columnAddress1 = MyBase.Columns("Address1")
            Me.columnAddress2 = MyBase.Columns("Address2")
            Me.columnCity = MyBase.Columns("City")
            Me.columnState = MyBase.Columns("State")
            Me.columnZipCode = MyBase.Columns("ZipCode")
            Me.columnCountry = MyBase.Columns("Country")
            Me.columnHomePhone = MyBase.Columns("HomePhone")
            Me.columnWorkPhone = MyBase.Columns("WorkPhone")
            Me.columnEmail1 = MyBase.Columns("Email1")
            Me.columnEmail2 = MyBase.Columns("Email2")
            Me.columnDOB1 = MyBase.Columns("DOB1")
            Me.columnDOB2 = MyBase.Columns("DOB2")
            Me.columnDOB1Set = MyBase.Columns("DOB1Set")
            Me.columnDOB2Set = MyBase.Columns("DOB2Set")
            Me.columnSSN1 = MyBase.Columns("SSN1")
            Me.columnSSN2 = MyBase.Columns("SSN2")
            Me.columnAddressOnLicense = MyBase.Columns("AddressOnLicense")
            Me.columnFormerLastNames1 = MyBase.Columns("FormerLastNames1")
            Me.columnFormerLastNames2 = MyBase.Columns("FormerLastNames2")
            Me.columnHeight1 = MyBase.Columns("Height1")
            Me.columnHeight2 = MyBase.Columns("Height2")
            Me.columnWeight1 = MyBase.Columns("Weight1")
            Me.columnWeight2 = MyBase.Columns("Weight2")
            Me.columnSex1 = MyBase.Columns("Sex1")
            Me.columnSex2 = MyBase.Columns("Sex2")
            Me.columnEyeColor1 = MyBase.Columns("EyeColor1")
            Me.columnEyeColor2 = MyBase.Columns("EyeColor2")
            Me.columnHair1 = MyBase.Columns("Hair1")
            Me.columnHair2 = MyBase.Columns("Hair2")
            Me.columnMaritalStatus = MyBase.Columns("MaritalStatus")
            Me.columnUSCitizen1 = MyBase.Columns("USCitizen1")
            Me.columnUSCitizen2 = MyBase.Columns("USCitizen2")
            Me.columnSmoker = MyBase.Columns("Smoker")
            Me.columnAnimals = MyBase.Columns("Animals")
            Me.columnAnimalInfo = MyBase.Columns("AnimalInfo")
            Me.columnCurrentRent = MyBase.Columns("CurrentRent")
            Me.columnCurrentApartmentName = MyBase.Columns("CurrentApartmentName")
            Me.columnCurrentOwnerManagerName = MyBase.Columns("CurrentOwnerManagerName")
            Me.columnCurrentOwnerManagerPhone = MyBase.Columns("CurrentOwnerManagerPhone")
            Me.columnCurrentReasonForLeaving = MyBase.Columns("CurrentReasonForLeaving")
            Me.columnPriorUnitNumber = MyBase.Columns("PriorUnitNumber")
            Me.columnPriorAddress1 = MyBase.Columns("PriorAddress1")
            Me.columnPriorAddress2 = MyBase.Columns("PriorAddress2")
            Me.columnPriorCity = MyBase.Columns("PriorCity")
            Me.columnPriorState = MyBase.Columns("PriorState")
            Me.columnPriorZipCode = MyBase.Columns("PriorZipCode")
            Me.columnPriorCountry = MyBase.Columns("PriorCountry")
            Me.columnPriorRent = MyBase.Columns("PriorRent")
            Me.columnPriorApartmentName = MyBase.Columns("PriorApartmentName")
            Me.columnPriorOwnerManagerName = MyBase.Columns("PriorOwnerManagerName")
            Me.columnPriorOwnerManagerPhone = MyBase.Columns("PriorOwnerManagerPhone")
            Me.columnPriorReasonForLeaving = MyBase.Columns("PriorReasonForLeaving")
            Me.columnCurrentEmployer1 = MyBase.Columns("CurrentEmployer1")
            Me.columnCurrentEmployer1Address1 = MyBase.Columns("CurrentEmployer1Address1")
            Me.columnCurrentEmployer1Address2 = MyBase.Columns("CurrentEmployer1Address2")
            Me.columnCurrentEmployer1City = MyBase.Columns("CurrentEmployer1City")
            Me.columnCurrentEmployer1State = MyBase.Columns("CurrentEmployer1State")
            Me.columnCurrentEmployer1ZipCode = MyBase.Columns("CurrentEmployer1ZipCode")
            Me.columnCurrentEmployer1Country = MyBase.Columns("CurrentEmployer1Country")
            Me.columnCurrentEmployer1Phone = MyBase.Columns("CurrentEmployer1Phone")
            Me.columnCurrentEmployer1Position = MyBase.Columns("CurrentEmployer1Position")
            Me.columnCurrentEmployer1MonthlyIncome = MyBase.Columns("CurrentEmployer1MonthlyIncome")
            Me.columnCurrentEmployer1SupervisorName = MyBase.Columns("CurrentEmployer1SupervisorName")
            Me.columnCurrentEmployer1SupervisorPhone = MyBase.Columns("CurrentEmployer1SupervisorPhone")
            Me.columnCurrentEmployer2 = MyBase.Columns("CurrentEmployer2")
            Me.columnCurrentEmployer2Address1 = MyBase.Columns("CurrentEmployer2Address1")
            Me.columnCurrentEmployer2Address2 = MyBase.Columns("CurrentEmployer2Address2")
            Me.columnCurrentEmployer2City = MyBase.Columns("CurrentEmployer2City")
            Me.columnCurrentEmployer2State = MyBase.Columns("CurrentEmployer2State")
            Me.columnCurrentEmployer2ZipCode = MyBase.Columns("CurrentEmployer2ZipCode")
            Me.columnCurrentEmployer2Country = MyBase.Columns("CurrentEmployer2Country")
            Me.columnCurrentEmployer2Phone = MyBase.Columns("CurrentEmployer2Phone")
            Me.columnCurrentEmployer2Position = MyBase.Columns("CurrentEmployer2Position")
            Me.columnCurrentEmployer2MonthlyIncome = MyBase.Columns("CurrentEmployer2MonthlyIncome")
            Me.columnCurrentEmployer2SupervisorName = MyBase.Columns("CurrentEmployer2SupervisorName")
            Me.columnCurrentEmployer2SupervisorPhone = MyBase.Columns("CurrentEmployer2SupervisorPhone")
            Me.columnPriorEmployer = MyBase.Columns("PriorEmployer")
            Me.columnPriorEmployerAddress1 = MyBase.Columns("PriorEmployerAddress1")
            Me.columnPriorEmployerAddress2 = MyBase.Columns("PriorEmployerAddress2")
            Me.columnPriorEmployerCity = MyBase.Columns("PriorEmployerCity")
            Me.columnPriorEmployerState = MyBase.Columns("PriorEmployerState")
            Me.columnPriorEmployerZipCode = MyBase.Columns("PriorEmployerZipCode")
            Me.columnPriorEmployerCountry = MyBase.Columns("PriorEmployerCountry")
            Me.columnPriorEmployerPhone = MyBase.Columns("PriorEmployerPhone")
            Me.columnPriorEmployerPosition = MyBase.Columns("PriorEmployerPosition")
            Me.columnPriorEmployerMonthlyIncome = MyBase.Columns("PriorEmployerMonthlyIncome")
            Me.columnPriorEmployerSupervisorName = MyBase.Columns("PriorEmployerSupervisorName")
            Me.columnPriorEmployerSupervisorPhone = MyBase.Columns("PriorEmployerSupervisorPhone")
            Me.columnBankName = MyBase.Columns("BankName")
            Me.columnBankCity = MyBase.Columns("BankCity")
            Me.columnBankState = MyBase.Columns("BankState")
            Me.columnBankZipCode = MyBase.Columns("BankZipCode")
            Me.columnMajorCreditCards = MyBase.Columns("MajorCreditCards")
            Me.columnOtherIncome = MyBase.Columns("OtherIncome")
            Me.columnPastCreditProblems = MyBase.Columns("PastCreditProblems")
            Me.columnEvicted = MyBase.Columns("Evicted")
            Me.columnEarlyTermination = MyBase.Columns("EarlyTermination")
            Me.columnBankruptcy = MyBase.Columns("Bankruptcy")
            Me.columnSuedForRent = MyBase.Columns("SuedForRent")
            Me.columnSuedForDamage = MyBase.Columns("SuedForDamage")
            Me.columnFelonyConviction = MyBase.Columns("FelonyConviction")
            Me.columnFelonyPending = MyBase.Columns("FelonyPending")
            Me.columnFelonyInfo = MyBase.Columns("FelonyInfo")
            Me.columnReferred = MyBase.Columns("Referred")
            Me.columnLocatorAgentCompanyName = MyBase.Columns("LocatorAgentCompanyName")
            Me.columnLocatorAgentName = MyBase.Columns("LocatorAgentName")
            Me.columnOtherReferredBy = MyBase.Columns("OtherReferredBy")
            Me.columnSelfReferred = MyBase.Columns("SelfReferred")
            Me.columnSelfReferredSourceType = MyBase.Columns("SelfReferredSourceType")
            Me.columnSelfReferredSourceInfo = MyBase.Columns("SelfReferredSourceInfo")
            Me.columnEmergencyContactName = MyBase.Columns("EmergencyContactName")
            Me.columnEmergencyContactAddress = MyBase.Columns("EmergencyContactAddress")
            Me.columnEmergencyContactCity = MyBase.Columns("EmergencyContactCity")
            Me.columnEmergencyContactState = MyBase.Columns("EmergencyContactState")
            Me.columnEmergencyContactZipCode = MyBase.Columns("EmergencyContactZipCode")
            Me.columnEmergencyContactWorkPhone = MyBase.Columns("EmergencyContactWorkPhone")
            Me.columnEmergencyContactHomePhone = MyBase.Columns("EmergencyContactHomePhone")
            Me.columnEmergencyContactCellPhone = MyBase.Columns("EmergencyContactCellPhone")
            Me.columnEmergencyContactRelationship = MyBase.Columns("EmergencyContactRelationship")
            Me.columnEntryAffidavitPerson = MyBase.Columns("EntryAffidavitPerson")
            Me.columnIsDeleted = MyBase.Columns("IsDeleted")
            Me.columnDateCreated = MyBase.Columns("DateCreated")
            Me.columnCreatedBy = MyBase.Columns("CreatedBy")
            Me.columnLastModified = MyBase.Columns("LastModified")
            Me.columnModifiedBy = MyBase.Columns("ModifiedBy")
            Me.columnCellPhone1 = MyBase.Columns("CellPhone1")
            Me.columnCellPhone2 = MyBase.Columns("CellPhone2")
            Me.columnIDNumber1 = MyBase.Columns("IDNumber1")
            Me.columnIDNumber2 = MyBase.Columns("IDNumber2")
            Me.columnIDSource1 = MyBase.Columns("IDSource1")
            Me.columnIDSource2 = MyBase.Columns("IDSource2")
            Me.columnEntryAffidavitSpouse = MyBase.Columns("EntryAffidavitSpouse")
            Me.columnEntryAffidavitParent = MyBase.Columns("EntryAffidavitParent")
            Me.columnEntryAffidavitChild = MyBase.Columns("EntryAffidavitChild")
            Me.columnSingleFamily = MyBase.Columns("SingleFamily")
            Me.columnTownhome = MyBase.Columns("Townhome")
            Me.columnDuplex = MyBase.Columns("Duplex")
            Me.columnApartment = MyBase.Columns("Apartment")
            Me.columnCondo = MyBase.Columns("Condo")
            Me.columnTransient = MyBase.Columns("Transient")
            Me.columnStudio = MyBase.Columns("Studio")
            Me.columnBedrooms1 = MyBase.Columns("Bedrooms1")
            Me.columnBedrooms2 = MyBase.Columns("Bedrooms2")
            Me.columnBedrooms3 = MyBase.Columns("Bedrooms3")
            Me.columnBedrooms4 = MyBase.Columns("Bedrooms4")
            Me.columnBathrooms1 = MyBase.Columns("Bathrooms1")
            Me.columnBathrooms1andHalf = MyBase.Columns("Bathrooms1andHalf")
            Me.columnBathrooms2 = MyBase.Columns("Bathrooms2")
            Me.columnBathrooms3 = MyBase.Columns("Bathrooms3")
            Me.columnYardFront = MyBase.Columns("YardFront")
            Me.columnYardBack = MyBase.Columns("YardBack")
            Me.columnYardFenced = MyBase.Columns("YardFenced")
            Me.columnParking1 = MyBase.Columns("Parking1")
            Me.columnParking2 = MyBase.Columns("Parking2")
            Me.columnParking3 = MyBase.Columns("Parking3")
            Me.columnParkingTypeGarage = MyBase.Columns("ParkingTypeGarage")
            Me.columnParkingTypeCarport = MyBase.Columns("ParkingTypeCarport")
            Me.columnPoolPrivate = MyBase.Columns("PoolPrivate")
            Me.columnPoolCommunity = MyBase.Columns("PoolCommunity")
            Me.columnSpaPrivate = MyBase.Columns("SpaPrivate")
            Me.columnSpaCommunity = MyBase.Columns("SpaCommunity")
            Me.columnGym = MyBase.Columns("Gym")
            Me.columnCurrentAddressMoveInDate = MyBase.Columns("CurrentAddressMoveInDate")
            Me.columnPriorAddressMoveInDate = MyBase.Columns("PriorAddressMoveInDate")
            Me.columnPriorAddressMoveOutDate = MyBase.Columns("PriorAddressMoveOutDate")
            Me.columnCurrentEmployer1StartDate = MyBase.Columns("CurrentEmployer1StartDate")
            Me.columnCurrentEmployer2StartDate = MyBase.Columns("CurrentEmployer2StartDate")
            Me.columnPriorEmployerStartDate = MyBase.Columns("PriorEmployerStartDate")
            Me.columnPriorEmployerEndDate = MyBase.Columns("PriorEmployerEndDate")
        End Sub
        
    End Class
    
End Class
