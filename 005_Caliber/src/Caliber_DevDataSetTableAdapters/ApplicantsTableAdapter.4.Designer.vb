Option Strict Off
Option Explicit On

Namespace Caliber_DevDataSetTableAdapters
    
    Partial Public Class ApplicantsTableAdapter
        Inherits Global.System.ComponentModel.Component
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Update, true)>  _
        Public Overloads Overridable Function Update( _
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
                    ByVal DOB1 As Global.System.Nullable(Of Date),  _
                    ByVal DOB2 As Global.System.Nullable(Of Date),  _
                    ByVal DOB1Set As Global.System.Nullable(Of Boolean),  _
                    ByVal DOB2Set As Global.System.Nullable(Of Boolean),  _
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
                    ByVal MaritalStatus As Global.System.Nullable(Of Integer),  _
                    ByVal USCitizen1 As Global.System.Nullable(Of Boolean),  _
                    ByVal USCitizen2 As Global.System.Nullable(Of Boolean),  _
                    ByVal Smoker As Global.System.Nullable(Of Boolean),  _
                    ByVal Animals As Global.System.Nullable(Of Boolean),  _
                    ByVal AnimalInfo As String,  _
                    ByVal CurrentRent As Global.System.Nullable(Of Decimal),  _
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
                    ByVal PriorRent As Global.System.Nullable(Of Decimal),  _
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
                    ByVal CurrentEmployer1MonthlyIncome As Global.System.Nullable(Of Decimal),  _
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
                    ByVal CurrentEmployer2MonthlyIncome As Global.System.Nullable(Of Decimal),  _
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
                    ByVal PriorEmployerMonthlyIncome As Global.System.Nullable(Of Decimal),  _
                    ByVal PriorEmployerSupervisorName As String,  _
                    ByVal PriorEmployerSupervisorPhone As String,  _
                    ByVal BankName As String,  _
                    ByVal BankCity As String,  _
                    ByVal BankState As String,  _
                    ByVal BankZipCode As String,  _
                    ByVal MajorCreditCards As String,  _
                    ByVal OtherIncome As String,  _
                    ByVal PastCreditProblems As String,  _
                    ByVal Evicted As Global.System.Nullable(Of Boolean),  _
                    ByVal EarlyTermination As Global.System.Nullable(Of Boolean),  _
                    ByVal Bankruptcy As Global.System.Nullable(Of Boolean),  _
                    ByVal SuedForRent As Global.System.Nullable(Of Boolean),  _
                    ByVal SuedForDamage As Global.System.Nullable(Of Boolean),  _
                    ByVal FelonyConviction As Global.System.Nullable(Of Boolean),  _
                    ByVal FelonyPending As Global.System.Nullable(Of Boolean),  _
                    ByVal FelonyInfo As String,  _
                    ByVal Referred As Global.System.Nullable(Of Boolean),  _
                    ByVal LocatorAgentCompanyName As String,  _
                    ByVal LocatorAgentName As String,  _
                    ByVal OtherReferredBy As String,  _
                    ByVal SelfReferred As Global.System.Nullable(Of Boolean),  _
                    ByVal SelfReferredSourceType As Global.System.Nullable(Of Integer),  _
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
                    ByVal EntryAffidavitPerson As Global.System.Nullable(Of Boolean),  _
                    ByVal IsDeleted As Global.System.Nullable(Of Boolean),  _
                    ByVal DateCreated As Global.System.Nullable(Of Date),  _
                    ByVal CreatedBy As Global.System.Nullable(Of Integer),  _
                    ByVal LastModified As Global.System.Nullable(Of Date),  _
                    ByVal ModifiedBy As Global.System.Nullable(Of Integer),  _
                    ByVal CellPhone1 As String,  _
                    ByVal CellPhone2 As String,  _
                    ByVal IDNumber1 As String,  _
                    ByVal IDNumber2 As String,  _
                    ByVal IDSource1 As String,  _
                    ByVal IDSource2 As String,  _
                    ByVal EntryAffidavitSpouse As Global.System.Nullable(Of Boolean),  _
                    ByVal EntryAffidavitParent As Global.System.Nullable(Of Boolean),  _
                    ByVal EntryAffidavitChild As Global.System.Nullable(Of Boolean),  _
                    ByVal SingleFamily As Global.System.Nullable(Of Boolean),  _
                    ByVal Townhome As Global.System.Nullable(Of Boolean),  _
                    ByVal Duplex As Global.System.Nullable(Of Boolean),  _
                    ByVal Apartment As Global.System.Nullable(Of Boolean),  _
                    ByVal Condo As Global.System.Nullable(Of Boolean),  _
                    ByVal Transient As Global.System.Nullable(Of Boolean),  _
                    ByVal Studio As Global.System.Nullable(Of Boolean),  _
                    ByVal Bedrooms1 As Global.System.Nullable(Of Boolean),  _
                    ByVal Bedrooms2 As Global.System.Nullable(Of Boolean),  _
                    ByVal Bedrooms3 As Global.System.Nullable(Of Boolean),  _
                    ByVal Bedrooms4 As Global.System.Nullable(Of Boolean),  _
                    ByVal Bathrooms1 As Global.System.Nullable(Of Boolean),  _
                    ByVal Bathrooms1andHalf As Global.System.Nullable(Of Boolean),  _
                    ByVal Bathrooms2 As Global.System.Nullable(Of Boolean),  _
                    ByVal Bathrooms3 As Global.System.Nullable(Of Boolean),  _
                    ByVal YardFront As Global.System.Nullable(Of Boolean),  _
                    ByVal YardBack As Global.System.Nullable(Of Boolean),  _
                    ByVal YardFenced As Global.System.Nullable(Of Boolean),  _
                    ByVal Parking1 As Global.System.Nullable(Of Boolean),  _
                    ByVal Parking2 As Global.System.Nullable(Of Boolean),  _
                    ByVal Parking3 As Global.System.Nullable(Of Boolean),  _
                    ByVal ParkingTypeGarage As Global.System.Nullable(Of Boolean),  _
                    ByVal ParkingTypeCarport As Global.System.Nullable(Of Boolean),  _
                    ByVal PoolPrivate As Global.System.Nullable(Of Boolean),  _
                    ByVal PoolCommunity As Global.System.Nullable(Of Boolean),  _
                    ByVal SpaPrivate As Global.System.Nullable(Of Boolean),  _
                    ByVal SpaCommunity As Global.System.Nullable(Of Boolean),  _
                    ByVal Gym As Global.System.Nullable(Of Boolean),  _
                    ByVal CurrentAddressMoveInDate As Global.System.Nullable(Of Date),  _
                    ByVal PriorAddressMoveInDate As Global.System.Nullable(Of Date),  _
                    ByVal PriorAddressMoveOutDate As Global.System.Nullable(Of Date),  _
                    ByVal CurrentEmployer1StartDate As Global.System.Nullable(Of Date),  _
                    ByVal CurrentEmployer2StartDate As Global.System.Nullable(Of Date),  _
                    ByVal PriorEmployerStartDate As Global.System.Nullable(Of Date),  _
                    ByVal PriorEmployerEndDate As Global.System.Nullable(Of Date),  _
                    ByVal Original_ApplicantID As Integer,  _
                    ByVal Original_Title1 As String,  _
                    ByVal Original_FirstName1 As String,  _
                    ByVal Original_MiddleInitial1 As String,  _
                    ByVal Original_LastName1 As String,  _
                    ByVal Original_Suffix1 As String,  _
                    ByVal Original_Title2 As String,  _
                    ByVal Original_FirstName2 As String,  _
                    ByVal Original_MiddleInitial2 As String,  _
                    ByVal Original_LastName2 As String,  _
                    ByVal Original_Suffix2 As String,  _
                    ByVal Original_Entity As String,  _
                    ByVal Original_DisplayName As String,  _
                    ByVal Original_UnitNumber As String,  _
                    ByVal Original_Address1 As String,  _
                    ByVal Original_Address2 As String,  _
                    ByVal Original_City As String,  _
                    ByVal Original_State As String,  _
                    ByVal Original_ZipCode As String,  _
                    ByVal Original_Country As String,  _
                    ByVal Original_HomePhone As String,  _
                    ByVal Original_WorkPhone As String,  _
                    ByVal Original_DOB1 As Global.System.Nullable(Of Date),  _
                    ByVal Original_DOB2 As Global.System.Nullable(Of Date),  _
                    ByVal Original_DOB1Set As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_DOB2Set As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_Height1 As String,  _
                    ByVal Original_Height2 As String,  _
                    ByVal Original_Weight1 As String,  _
                    ByVal Original_Weight2 As String,  _
                    ByVal Original_Sex1 As String,  _
                    ByVal Original_Sex2 As String,  _
                    ByVal Original_EyeColor1 As String,  _
                    ByVal Original_EyeColor2 As String,  _
                    ByVal Original_Hair1 As String,  _
                    ByVal Original_Hair2 As String,  _
                    ByVal Original_MaritalStatus As Global.System.Nullable(Of Integer),  _
                    ByVal Original_USCitizen1 As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_USCitizen2 As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_Smoker As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_Animals As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_CurrentRent As Global.System.Nullable(Of Decimal),  _
                    ByVal Original_CurrentOwnerManagerPhone As String,  _
                    ByVal Original_PriorUnitNumber As String,  _
                    ByVal Original_PriorAddress1 As String,  _
                    ByVal Original_PriorAddress2 As String,  _
                    ByVal Original_PriorCity As String,  _
                    ByVal Original_PriorState As String,  _
                    ByVal Original_PriorZipCode As String,  _
                    ByVal Original_PriorCountry As String,  _
                    ByVal Original_PriorRent As Global.System.Nullable(Of Decimal),  _
                    ByVal Original_PriorOwnerManagerPhone As String,  _
                    ByVal Original_CurrentEmployer1 As String,  _
                    ByVal Original_CurrentEmployer1Address1 As String,  _
                    ByVal Original_CurrentEmployer1Address2 As String,  _
                    ByVal Original_CurrentEmployer1City As String,  _
                    ByVal Original_CurrentEmployer1State As String,  _
                    ByVal Original_CurrentEmployer1ZipCode As String,  _
                    ByVal Original_CurrentEmployer1Country As String,  _
                    ByVal Original_CurrentEmployer1Phone As String,  _
                    ByVal Original_CurrentEmployer1Position As String,  _
                    ByVal Original_CurrentEmployer1MonthlyIncome As Global.System.Nullable(Of Decimal),  _
                    ByVal Original_CurrentEmployer1SupervisorName As String,  _
                    ByVal Original_CurrentEmployer1SupervisorPhone As String,  _
                    ByVal Original_CurrentEmployer2 As String,  _
                    ByVal Original_CurrentEmployer2Address1 As String,  _
                    ByVal Original_CurrentEmployer2Address2 As String,  _
                    ByVal Original_CurrentEmployer2City As String,  _
                    ByVal Original_CurrentEmployer2State As String,  _
                    ByVal Original_CurrentEmployer2ZipCode As String,  _
                    ByVal Original_CurrentEmployer2Country As String,  _
                    ByVal Original_CurrentEmployer2Phone As String,  _
                    ByVal Original_CurrentEmployer2Position As String,  _
                    ByVal Original_CurrentEmployer2MonthlyIncome As Global.System.Nullable(Of Decimal),  _
                    ByVal Original_CurrentEmployer2SupervisorName As String,  _
                    ByVal Original_CurrentEmployer2SupervisorPhone As String,  _
                    ByVal Original_PriorEmployer As String,  _
                    ByVal Original_PriorEmployerAddress1 As String,  _
                    ByVal Original_PriorEmployerAddress2 As String,  _
                    ByVal Original_PriorEmployerCity As String,  _
                    ByVal Original_PriorEmployerState As String,  _
                    ByVal Original_PriorEmployerZipCode As String,  _
                    ByVal Original_PriorEmployerCountry As String,  _
                    ByVal Original_PriorEmployerPhone As String,  _
                    ByVal Original_PriorEmployerPosition As String,  _
                    ByVal Original_PriorEmployerMonthlyIncome As Global.System.Nullable(Of Decimal),  _
                    ByVal Original_PriorEmployerSupervisorName As String,  _
                    ByVal Original_PriorEmployerSupervisorPhone As String,  _
                    ByVal Original_BankName As String,  _
                    ByVal Original_BankCity As String,  _
                    ByVal Original_BankState As String,  _
                    ByVal Original_BankZipCode As String,  _
                    ByVal Original_Evicted As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_EarlyTermination As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_Bankruptcy As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_SuedForRent As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_SuedForDamage As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_FelonyConviction As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_FelonyPending As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_Referred As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_LocatorAgentCompanyName As String,  _
                    ByVal Original_LocatorAgentName As String,  _
                    ByVal Original_SelfReferred As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_SelfReferredSourceType As Global.System.Nullable(Of Integer),  _
                    ByVal Original_EmergencyContactName As String,  _
                    ByVal Original_EmergencyContactAddress As String,  _
                    ByVal Original_EmergencyContactCity As String,  _
                    ByVal Original_EmergencyContactState As String,  _
                    ByVal Original_EmergencyContactZipCode As String,  _
                    ByVal Original_EmergencyContactWorkPhone As String,  _
                    ByVal Original_EmergencyContactHomePhone As String,  _
                    ByVal Original_EmergencyContactCellPhone As String,  _
                    ByVal Original_EmergencyContactRelationship As String,  _
                    ByVal Original_EntryAffidavitPerson As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_IsDeleted As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_DateCreated As Global.System.Nullable(Of Date),  _
                    ByVal Original_CreatedBy As Global.System.Nullable(Of Integer),  _
                    ByVal Original_LastModified As Global.System.Nullable(Of Date),  _
                    ByVal Original_ModifiedBy As Global.System.Nullable(Of Integer),  _
                    ByVal Original_CellPhone1 As String,  _
                    ByVal Original_CellPhone2 As String,  _
                    ByVal Original_IDNumber1 As String,  _
                    ByVal Original_IDNumber2 As String,  _
                    ByVal Original_IDSource1 As String,  _
                    ByVal Original_IDSource2 As String,  _
                    ByVal Original_EntryAffidavitSpouse As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_EntryAffidavitParent As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_EntryAffidavitChild As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_SingleFamily As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_Townhome As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_Duplex As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_Apartment As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_Condo As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_Transient As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_Studio As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_Bedrooms1 As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_Bedrooms2 As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_Bedrooms3 As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_Bedrooms4 As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_Bathrooms1 As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_Bathrooms1andHalf As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_Bathrooms2 As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_Bathrooms3 As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_YardFront As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_YardBack As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_YardFenced As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_Parking1 As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_Parking2 As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_Parking3 As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_ParkingTypeGarage As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_ParkingTypeCarport As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_PoolPrivate As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_PoolCommunity As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_SpaPrivate As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_SpaCommunity As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_Gym As Global.System.Nullable(Of Boolean),  _
                    ByVal Original_CurrentAddressMoveInDate As Global.System.Nullable(Of Date),  _
                    ByVal Original_PriorAddressMoveInDate As Global.System.Nullable(Of Date),  _
                    ByVal Original_PriorAddressMoveOutDate As Global.System.Nullable(Of Date),  _
                    ByVal Original_CurrentEmployer1StartDate As Global.System.Nullable(Of Date),  _
                    ByVal Original_CurrentEmployer2StartDate As Global.System.Nullable(Of Date),  _
                    ByVal Original_PriorEmployerStartDate As Global.System.Nullable(Of Date),  _
                    ByVal Original_PriorEmployerEndDate As Global.System.Nullable(Of Date)) As Integer
            Return Me.Update(Title1, FirstName1, MiddleInitial1, LastName1, Suffix1, Title2, FirstName2, MiddleInitial2, LastName2, Suffix2, Entity, DisplayName, UnitNumber, Address1, Address2, City, State, ZipCode, Country, HomePhone, WorkPhone, Email1, Email2, DOB1, DOB2, DOB1Set, DOB2Set, SSN1, SSN2, AddressOnLicense, FormerLastNames1, FormerLastNames2, Height1, Height2, Weight1, Weight2, Sex1, Sex2, EyeColor1, EyeColor2, Hair1, Hair2, MaritalStatus, USCitizen1, USCitizen2, Smoker, Animals, AnimalInfo, CurrentRent, CurrentApartmentName, CurrentOwnerManagerName, CurrentOwnerManagerPhone, CurrentReasonForLeaving, PriorUnitNumber, PriorAddress1, PriorAddress2, PriorCity, PriorState, PriorZipCode, PriorCountry, PriorRent, PriorApartmentName, PriorOwnerManagerName, PriorOwnerManagerPhone, PriorReasonForLeaving, CurrentEmployer1, CurrentEmployer1Address1, CurrentEmployer1Address2, CurrentEmployer1City, CurrentEmployer1State, CurrentEmployer1ZipCode, CurrentEmployer1Country, CurrentEmployer1Phone, CurrentEmployer1Position, CurrentEmployer1MonthlyIncome, CurrentEmployer1SupervisorName, CurrentEmployer1SupervisorPhone, CurrentEmployer2, CurrentEmployer2Address1, CurrentEmployer2Address2, CurrentEmployer2City, CurrentEmployer2State, CurrentEmployer2ZipCode, CurrentEmployer2Country, CurrentEmployer2Phone, CurrentEmployer2Position, CurrentEmployer2MonthlyIncome, CurrentEmployer2SupervisorName, CurrentEmployer2SupervisorPhone, PriorEmployer, PriorEmployerAddress1, PriorEmployerAddress2, PriorEmployerCity, PriorEmployerState, PriorEmployerZipCode, PriorEmployerCountry, PriorEmployerPhone, PriorEmployerPosition, PriorEmployerMonthlyIncome, PriorEmployerSupervisorName, PriorEmployerSupervisorPhone, BankName, BankCity, BankState, BankZipCode, MajorCreditCards, OtherIncome, PastCreditProblems, Evicted, EarlyTermination, Bankruptcy, SuedForRent, SuedForDamage, FelonyConviction, FelonyPending, FelonyInfo, Referred, LocatorAgentCompanyName, LocatorAgentName, OtherReferredBy, SelfReferred, SelfReferredSourceType, SelfReferredSourceInfo, EmergencyContactName, EmergencyContactAddress, EmergencyContactCity, EmergencyContactState, EmergencyContactZipCode, EmergencyContactWorkPhone, EmergencyContactHomePhone, EmergencyContactCellPhone, EmergencyContactRelationship, EntryAffidavitPerson, IsDeleted, DateCreated, CreatedBy, LastModified, ModifiedBy, CellPhone1, CellPhone2, IDNumber1, IDNumber2, IDSource1, IDSource2, EntryAffidavitSpouse, EntryAffidavitParent, EntryAffidavitChild, SingleFamily, Townhome, Duplex, Apartment, Condo, Transient, Studio, Bedrooms1, Bedrooms2, Bedrooms3, Bedrooms4, Bathrooms1, Bathrooms1andHalf, Bathrooms2, Bathrooms3, YardFront, YardBack, YardFenced, Parking1, Parking2, Parking3, ParkingTypeGarage, ParkingTypeCarport, PoolPrivate, PoolCommunity, SpaPrivate, SpaCommunity, Gym, CurrentAddressMoveInDate, PriorAddressMoveInDate, PriorAddressMoveOutDate, CurrentEmployer1StartDate, CurrentEmployer2StartDate, PriorEmployerStartDate, PriorEmployerEndDate, Original_ApplicantID, Original_Title1, Original_FirstName1, Original_MiddleInitial1, Original_LastName1, Original_Suffix1, Original_Title2, Original_FirstName2, Original_MiddleInitial2, Original_LastName2, Original_Suffix2, Original_Entity, Original_DisplayName, Original_UnitNumber, Original_Address1, Original_Address2, Original_City, Original_State, Original_ZipCode, Original_Country, Original_HomePhone, Original_WorkPhone, Original_DOB1, Original_DOB2, Original_DOB1Set, Original_DOB2Set, Original_Height1, Original_Height2, Original_Weight1, Original_Weight2, Original_Sex1, Original_Sex2, Original_EyeColor1, Original_EyeColor2, Original_Hair1, Original_Hair2, Original_MaritalStatus, Original_USCitizen1, Original_USCitizen2, Original_Smoker, Original_Animals, Original_CurrentRent, Original_CurrentOwnerManagerPhone, Original_PriorUnitNumber, Original_PriorAddress1, Original_PriorAddress2, Original_PriorCity, Original_PriorState, Original_PriorZipCode, Original_PriorCountry, Original_PriorRent, Original_PriorOwnerManagerPhone, Original_CurrentEmployer1, Original_CurrentEmployer1Address1, Original_CurrentEmployer1Address2, Original_CurrentEmployer1City, Original_CurrentEmployer1State, Original_CurrentEmployer1ZipCode, Original_CurrentEmployer1Country, Original_CurrentEmployer1Phone, Original_CurrentEmployer1Position, Original_CurrentEmployer1MonthlyIncome, Original_CurrentEmployer1SupervisorName, Original_CurrentEmployer1SupervisorPhone, Original_CurrentEmployer2, Original_CurrentEmployer2Address1, Original_CurrentEmployer2Address2, Original_CurrentEmployer2City, Original_CurrentEmployer2State, Original_CurrentEmployer2ZipCode, Original_CurrentEmployer2Country, Original_CurrentEmployer2Phone, Original_CurrentEmployer2Position, Original_CurrentEmployer2MonthlyIncome, Original_CurrentEmployer2SupervisorName, Original_CurrentEmployer2SupervisorPhone, Original_PriorEmployer, Original_PriorEmployerAddress1, Original_PriorEmployerAddress2, Original_PriorEmployerCity, Original_PriorEmployerState, Original_PriorEmployerZipCode, Original_PriorEmployerCountry, Original_PriorEmployerPhone, Original_PriorEmployerPosition, Original_PriorEmployerMonthlyIncome, Original_PriorEmployerSupervisorName, Original_PriorEmployerSupervisorPhone, Original_BankName, Original_BankCity, Original_BankState, Original_BankZipCode, Original_Evicted, Original_EarlyTermination, Original_Bankruptcy, Original_SuedForRent, Original_SuedForDamage, Original_FelonyConviction, Original_FelonyPending, Original_Referred, Original_LocatorAgentCompanyName, Original_LocatorAgentName, Original_SelfReferred, Original_SelfReferredSourceType, Original_EmergencyContactName, Original_EmergencyContactAddress, Original_EmergencyContactCity, Original_EmergencyContactState, Original_EmergencyContactZipCode, Original_EmergencyContactWorkPhone, Original_EmergencyContactHomePhone, Original_EmergencyContactCellPhone, Original_EmergencyContactRelationship, Original_EntryAffidavitPerson, Original_IsDeleted, Original_DateCreated, Original_CreatedBy, Original_LastModified, Original_ModifiedBy, Original_CellPhone1, Original_CellPhone2, Original_IDNumber1, Original_IDNumber2, Original_IDSource1, Original_IDSource2, Original_EntryAffidavitSpouse, Original_EntryAffidavitParent, Original_EntryAffidavitChild, Original_SingleFamily, Original_Townhome, Original_Duplex, Original_Apartment, Original_Condo, Original_Transient, Original_Studio, Original_Bedrooms1, Original_Bedrooms2, Original_Bedrooms3, Original_Bedrooms4, Original_Bathrooms1, Original_Bathrooms1andHalf, Original_Bathrooms2, Original_Bathrooms3, Original_YardFront, Original_YardBack, Original_YardFenced, Original_Parking1, Original_Parking2, Original_Parking3, Original_ParkingTypeGarage, Original_ParkingTypeCarport, Original_PoolPrivate, Original_PoolCommunity, Original_SpaPrivate, Original_SpaCommunity, Original_Gym, Original_CurrentAddressMoveInDate, Original_PriorAddressMoveInDate, Original_PriorAddressMoveOutDate, Original_CurrentEmployer1StartDate, Original_CurrentEmployer2StartDate, Original_PriorEmployerStartDate, Original_PriorEmployerEndDate, Original_ApplicantID)
        End Function
    End Class
    
End Namespace
