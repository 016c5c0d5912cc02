Option Strict Off
Option Explicit On

Namespace Caliber_DevDataSetTableAdapters
    
    Partial Public Class ApplicantsTableAdapter
        Inherits Global.System.ComponentModel.Component
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Insert, true)>  _
        Public Overloads Overridable Function Insert( _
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
                    ByVal PriorEmployerEndDate As Global.System.Nullable(Of Date)) As Integer
            If (Title1 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(0).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(0).Value = CType(Title1,String)
            End If
            If (FirstName1 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(1).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(1).Value = CType(FirstName1,String)
            End If
            If (MiddleInitial1 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(2).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(2).Value = CType(MiddleInitial1,String)
            End If
            If (LastName1 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(3).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(3).Value = CType(LastName1,String)
            End If
            If (Suffix1 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(4).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(4).Value = CType(Suffix1,String)
            End If
            If (Title2 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(5).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(5).Value = CType(Title2,String)
            End If
            If (FirstName2 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(6).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(6).Value = CType(FirstName2,String)
            End If
            If (MiddleInitial2 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(7).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(7).Value = CType(MiddleInitial2,String)
            End If
            If (LastName2 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(8).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(8).Value = CType(LastName2,String)
            End If
            If (Suffix2 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(9).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(9).Value = CType(Suffix2,String)
            End If
            If (Entity Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(10).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(10).Value = CType(Entity,String)
            End If
            If (DisplayName Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(11).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(11).Value = CType(DisplayName,String)
            End If
            If (UnitNumber Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(12).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(12).Value = CType(UnitNumber,String)
            End If
            If (Address1 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(13).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(13).Value = CType(Address1,String)
            End If
            If (Address2 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(14).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(14).Value = CType(Address2,String)
            End If
            If (City Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(15).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(15).Value = CType(City,String)
            End If
            If (State Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(16).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(16).Value = CType(State,String)
            End If
            If (ZipCode Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(17).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(17).Value = CType(ZipCode,String)
            End If
            If (Country Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(18).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(18).Value = CType(Country,String)
            End If
            If (HomePhone Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(19).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(19).Value = CType(HomePhone,String)
            End If
            If (WorkPhone Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(20).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(20).Value = CType(WorkPhone,String)
            End If
            If (Email1 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(21).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(21).Value = CType(Email1,String)
            End If
            If (Email2 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(22).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(22).Value = CType(Email2,String)
            End If
            If (DOB1.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(23).Value = CType(DOB1.Value,Date)
            Else
                Me.Adapter.InsertCommand.Parameters(23).Value = Global.System.DBNull.Value
            End If
            If (DOB2.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(24).Value = CType(DOB2.Value,Date)
            Else
                Me.Adapter.InsertCommand.Parameters(24).Value = Global.System.DBNull.Value
            End If
            If (DOB1Set.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(25).Value = CType(DOB1Set.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(25).Value = Global.System.DBNull.Value
            End If
            If (DOB2Set.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(26).Value = CType(DOB2Set.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(26).Value = Global.System.DBNull.Value
            End If
            If (SSN1 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(27).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(27).Value = CType(SSN1,String)
            End If
            If (SSN2 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(28).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(28).Value = CType(SSN2,String)
            End If
            If (AddressOnLicense Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(29).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(29).Value = CType(AddressOnLicense,String)
            End If
            If (FormerLastNames1 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(30).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(30).Value = CType(FormerLastNames1,String)
            End If
            If (FormerLastNames2 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(31).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(31).Value = CType(FormerLastNames2,String)
            End If
            If (Height1 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(32).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(32).Value = CType(Height1,String)
            End If
            If (Height2 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(33).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(33).Value = CType(Height2,String)
            End If
            If (Weight1 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(34).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(34).Value = CType(Weight1,String)
            End If
            If (Weight2 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(35).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(35).Value = CType(Weight2,String)
            End If
            If (Sex1 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(36).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(36).Value = CType(Sex1,String)
            End If
            If (Sex2 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(37).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(37).Value = CType(Sex2,String)
            End If
            If (EyeColor1 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(38).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(38).Value = CType(EyeColor1,String)
            End If
            If (EyeColor2 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(39).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(39).Value = CType(EyeColor2,String)
            End If
            If (Hair1 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(40).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(40).Value = CType(Hair1,String)
            End If
            If (Hair2 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(41).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(41).Value = CType(Hair2,String)
            End If
            If (MaritalStatus.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(42).Value = CType(MaritalStatus.Value,Integer)
            Else
                Me.Adapter.InsertCommand.Parameters(42).Value = Global.System.DBNull.Value
            End If
            If (USCitizen1.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(43).Value = CType(USCitizen1.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(43).Value = Global.System.DBNull.Value
            End If
            If (USCitizen2.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(44).Value = CType(USCitizen2.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(44).Value = Global.System.DBNull.Value
            End If
            If (Smoker.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(45).Value = CType(Smoker.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(45).Value = Global.System.DBNull.Value
            End If
            If (Animals.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(46).Value = CType(Animals.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(46).Value = Global.System.DBNull.Value
            End If
            If (AnimalInfo Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(47).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(47).Value = CType(AnimalInfo,String)
            End If
            If (CurrentRent.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(48).Value = CType(CurrentRent.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(48).Value = Global.System.DBNull.Value
            End If
            If (CurrentApartmentName Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(49).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(49).Value = CType(CurrentApartmentName,String)
            End If
            If (CurrentOwnerManagerName Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(50).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(50).Value = CType(CurrentOwnerManagerName,String)
            End If
            If (CurrentOwnerManagerPhone Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(51).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(51).Value = CType(CurrentOwnerManagerPhone,String)
            End If
            If (CurrentReasonForLeaving Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(52).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(52).Value = CType(CurrentReasonForLeaving,String)
            End If
            If (PriorUnitNumber Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(53).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(53).Value = CType(PriorUnitNumber,String)
            End If
            If (PriorAddress1 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(54).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(54).Value = CType(PriorAddress1,String)
            End If
            If (PriorAddress2 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(55).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(55).Value = CType(PriorAddress2,String)
            End If
            If (PriorCity Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(56).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(56).Value = CType(PriorCity,String)
            End If
            If (PriorState Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(57).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(57).Value = CType(PriorState,String)
            End If
            If (PriorZipCode Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(58).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(58).Value = CType(PriorZipCode,String)
            End If
            If (PriorCountry Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(59).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(59).Value = CType(PriorCountry,String)
            End If
            If (PriorRent.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(60).Value = CType(PriorRent.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(60).Value = Global.System.DBNull.Value
            End If
            If (PriorApartmentName Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(61).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(61).Value = CType(PriorApartmentName,String)
            End If
            If (PriorOwnerManagerName Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(62).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(62).Value = CType(PriorOwnerManagerName,String)
            End If
            If (PriorOwnerManagerPhone Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(63).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(63).Value = CType(PriorOwnerManagerPhone,String)
            End If
            If (PriorReasonForLeaving Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(64).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(64).Value = CType(PriorReasonForLeaving,String)
            End If
            If (CurrentEmployer1 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(65).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(65).Value = CType(CurrentEmployer1,String)
            End If
            If (CurrentEmployer1Address1 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(66).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(66).Value = CType(CurrentEmployer1Address1,String)
            End If
            If (CurrentEmployer1Address2 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(67).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(67).Value = CType(CurrentEmployer1Address2,String)
            End If
            If (CurrentEmployer1City Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(68).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(68).Value = CType(CurrentEmployer1City,String)
            End If
            If (CurrentEmployer1State Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(69).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(69).Value = CType(CurrentEmployer1State,String)
            End If
            If (CurrentEmployer1ZipCode Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(70).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(70).Value = CType(CurrentEmployer1ZipCode,String)
            End If
            If (CurrentEmployer1Country Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(71).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(71).Value = CType(CurrentEmployer1Country,String)
            End If
            If (CurrentEmployer1Phone Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(72).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(72).Value = CType(CurrentEmployer1Phone,String)
            End If
            If (CurrentEmployer1Position Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(73).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(73).Value = CType(CurrentEmployer1Position,String)
            End If
            If (CurrentEmployer1MonthlyIncome.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(74).Value = CType(CurrentEmployer1MonthlyIncome.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(74).Value = Global.System.DBNull.Value
            End If
            If (CurrentEmployer1SupervisorName Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(75).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(75).Value = CType(CurrentEmployer1SupervisorName,String)
            End If
            If (CurrentEmployer1SupervisorPhone Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(76).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(76).Value = CType(CurrentEmployer1SupervisorPhone,String)
            End If
            If (CurrentEmployer2 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(77).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(77).Value = CType(CurrentEmployer2,String)
            End If
            If (CurrentEmployer2Address1 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(78).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(78).Value = CType(CurrentEmployer2Address1,String)
            End If
            If (CurrentEmployer2Address2 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(79).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(79).Value = CType(CurrentEmployer2Address2,String)
            End If
            If (CurrentEmployer2City Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(80).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(80).Value = CType(CurrentEmployer2City,String)
            End If
            If (CurrentEmployer2State Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(81).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(81).Value = CType(CurrentEmployer2State,String)
            End If
            If (CurrentEmployer2ZipCode Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(82).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(82).Value = CType(CurrentEmployer2ZipCode,String)
            End If
            If (CurrentEmployer2Country Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(83).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(83).Value = CType(CurrentEmployer2Country,String)
            End If
            If (CurrentEmployer2Phone Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(84).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(84).Value = CType(CurrentEmployer2Phone,String)
            End If
            If (CurrentEmployer2Position Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(85).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(85).Value = CType(CurrentEmployer2Position,String)
            End If
            If (CurrentEmployer2MonthlyIncome.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(86).Value = CType(CurrentEmployer2MonthlyIncome.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(86).Value = Global.System.DBNull.Value
            End If
            If (CurrentEmployer2SupervisorName Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(87).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(87).Value = CType(CurrentEmployer2SupervisorName,String)
            End If
            If (CurrentEmployer2SupervisorPhone Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(88).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(88).Value = CType(CurrentEmployer2SupervisorPhone,String)
            End If
            If (PriorEmployer Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(89).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(89).Value = CType(PriorEmployer,String)
            End If
            If (PriorEmployerAddress1 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(90).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(90).Value = CType(PriorEmployerAddress1,String)
            End If
            If (PriorEmployerAddress2 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(91).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(91).Value = CType(PriorEmployerAddress2,String)
            End If
            If (PriorEmployerCity Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(92).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(92).Value = CType(PriorEmployerCity,String)
            End If
            If (PriorEmployerState Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(93).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(93).Value = CType(PriorEmployerState,String)
            End If
            If (PriorEmployerZipCode Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(94).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(94).Value = CType(PriorEmployerZipCode,String)
            End If
            If (PriorEmployerCountry Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(95).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(95).Value = CType(PriorEmployerCountry,String)
            End If
            If (PriorEmployerPhone Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(96).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(96).Value = CType(PriorEmployerPhone,String)
            End If
            If (PriorEmployerPosition Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(97).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(97).Value = CType(PriorEmployerPosition,String)
            End If
            If (PriorEmployerMonthlyIncome.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(98).Value = CType(PriorEmployerMonthlyIncome.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(98).Value = Global.System.DBNull.Value
            End If
            If (PriorEmployerSupervisorName Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(99).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(99).Value = CType(PriorEmployerSupervisorName,String)
            End If
            If (PriorEmployerSupervisorPhone Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(100).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(100).Value = CType(PriorEmployerSupervisorPhone,String)
            End If
            If (BankName Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(101).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(101).Value = CType(BankName,String)
            End If
            If (BankCity Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(102).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(102).Value = CType(BankCity,String)
            End If
            If (BankState Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(103).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(103).Value = CType(BankState,String)
            End If
            If (BankZipCode Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(104).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(104).Value = CType(BankZipCode,String)
            End If
            If (MajorCreditCards Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(105).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(105).Value = CType(MajorCreditCards,String)
            End If
            If (OtherIncome Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(106).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(106).Value = CType(OtherIncome,String)
            End If
            If (PastCreditProblems Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(107).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(107).Value = CType(PastCreditProblems,String)
            End If
            If (Evicted.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(108).Value = CType(Evicted.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(108).Value = Global.System.DBNull.Value
            End If
            If (EarlyTermination.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(109).Value = CType(EarlyTermination.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(109).Value = Global.System.DBNull.Value
            End If
            If (Bankruptcy.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(110).Value = CType(Bankruptcy.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(110).Value = Global.System.DBNull.Value
            End If
            If (SuedForRent.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(111).Value = CType(SuedForRent.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(111).Value = Global.System.DBNull.Value
            End If
            If (SuedForDamage.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(112).Value = CType(SuedForDamage.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(112).Value = Global.System.DBNull.Value
            End If
            If (FelonyConviction.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(113).Value = CType(FelonyConviction.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(113).Value = Global.System.DBNull.Value
            End If
            If (FelonyPending.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(114).Value = CType(FelonyPending.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(114).Value = Global.System.DBNull.Value
            End If
            If (FelonyInfo Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(115).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(115).Value = CType(FelonyInfo,String)
            End If
            If (Referred.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(116).Value = CType(Referred.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(116).Value = Global.System.DBNull.Value
            End If
            If (LocatorAgentCompanyName Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(117).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(117).Value = CType(LocatorAgentCompanyName,String)
            End If
            If (LocatorAgentName Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(118).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(118).Value = CType(LocatorAgentName,String)
            End If
            If (OtherReferredBy Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(119).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(119).Value = CType(OtherReferredBy,String)
            End If
            If (SelfReferred.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(120).Value = CType(SelfReferred.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(120).Value = Global.System.DBNull.Value
            End If
            If (SelfReferredSourceType.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(121).Value = CType(SelfReferredSourceType.Value,Integer)
            Else
                Me.Adapter.InsertCommand.Parameters(121).Value = Global.System.DBNull.Value
            End If
            If (SelfReferredSourceInfo Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(122).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(122).Value = CType(SelfReferredSourceInfo,String)
            End If
            If (EmergencyContactName Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(123).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(123).Value = CType(EmergencyContactName,String)
            End If
            If (EmergencyContactAddress Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(124).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(124).Value = CType(EmergencyContactAddress,String)
            End If
            If (EmergencyContactCity Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(125).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(125).Value = CType(EmergencyContactCity,String)
            End If
            If (EmergencyContactState Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(126).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(126).Value = CType(EmergencyContactState,String)
            End If
            If (EmergencyContactZipCode Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(127).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(127).Value = CType(EmergencyContactZipCode,String)
            End If
            If (EmergencyContactWorkPhone Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(128).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(128).Value = CType(EmergencyContactWorkPhone,String)
            End If
            If (EmergencyContactHomePhone Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(129).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(129).Value = CType(EmergencyContactHomePhone,String)
            End If
            If (EmergencyContactCellPhone Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(130).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(130).Value = CType(EmergencyContactCellPhone,String)
            End If
            If (EmergencyContactRelationship Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(131).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(131).Value = CType(EmergencyContactRelationship,String)
            End If
            If (EntryAffidavitPerson.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(132).Value = CType(EntryAffidavitPerson.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(132).Value = Global.System.DBNull.Value
            End If
            If (IsDeleted.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(133).Value = CType(IsDeleted.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(133).Value = Global.System.DBNull.Value
            End If
            If (DateCreated.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(134).Value = CType(DateCreated.Value,Date)
            Else
                Me.Adapter.InsertCommand.Parameters(134).Value = Global.System.DBNull.Value
            End If
            If (CreatedBy.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(135).Value = CType(CreatedBy.Value,Integer)
            Else
                Me.Adapter.InsertCommand.Parameters(135).Value = Global.System.DBNull.Value
            End If
            If (LastModified.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(136).Value = CType(LastModified.Value,Date)
            Else
                Me.Adapter.InsertCommand.Parameters(136).Value = Global.System.DBNull.Value
            End If
            If (ModifiedBy.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(137).Value = CType(ModifiedBy.Value,Integer)
            Else
                Me.Adapter.InsertCommand.Parameters(137).Value = Global.System.DBNull.Value
            End If
            If (CellPhone1 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(138).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(138).Value = CType(CellPhone1,String)
            End If
            If (CellPhone2 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(139).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(139).Value = CType(CellPhone2,String)
            End If
            If (IDNumber1 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(140).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(140).Value = CType(IDNumber1,String)
            End If
            If (IDNumber2 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(141).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(141).Value = CType(IDNumber2,String)
            End If
            If (IDSource1 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(142).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(142).Value = CType(IDSource1,String)
            End If
            If (IDSource2 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(143).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(143).Value = CType(IDSource2,String)
            End If
            If (EntryAffidavitSpouse.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(144).Value = CType(EntryAffidavitSpouse.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(144).Value = Global.System.DBNull.Value
            End If
            If (EntryAffidavitParent.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(145).Value = CType(EntryAffidavitParent.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(145).Value = Global.System.DBNull.Value
            End If
            If (EntryAffidavitChild.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(146).Value = CType(EntryAffidavitChild.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(146).Value = Global.System.DBNull.Value
            End If
            If (SingleFamily.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(147).Value = CType(SingleFamily.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(147).Value = Global.System.DBNull.Value
            End If
            If (Townhome.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(148).Value = CType(Townhome.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(148).Value = Global.System.DBNull.Value
            End If
            If (Duplex.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(149).Value = CType(Duplex.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(149).Value = Global.System.DBNull.Value
            End If
            If (Apartment.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(150).Value = CType(Apartment.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(150).Value = Global.System.DBNull.Value
            End If
            If (Condo.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(151).Value = CType(Condo.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(151).Value = Global.System.DBNull.Value
            End If
            If (Transient.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(152).Value = CType(Transient.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(152).Value = Global.System.DBNull.Value
            End If
            If (Studio.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(153).Value = CType(Studio.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(153).Value = Global.System.DBNull.Value
            End If
            If (Bedrooms1.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(154).Value = CType(Bedrooms1.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(154).Value = Global.System.DBNull.Value
            End If
            If (Bedrooms2.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(155).Value = CType(Bedrooms2.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(155).Value = Global.System.DBNull.Value
            End If
            If (Bedrooms3.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(156).Value = CType(Bedrooms3.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(156).Value = Global.System.DBNull.Value
            End If
            If (Bedrooms4.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(157).Value = CType(Bedrooms4.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(157).Value = Global.System.DBNull.Value
            End If
            If (Bathrooms1.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(158).Value = CType(Bathrooms1.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(158).Value = Global.System.DBNull.Value
            End If
            If (Bathrooms1andHalf.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(159).Value = CType(Bathrooms1andHalf.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(159).Value = Global.System.DBNull.Value
            End If
            If (Bathrooms2.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(160).Value = CType(Bathrooms2.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(160).Value = Global.System.DBNull.Value
            End If
            If (Bathrooms3.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(161).Value = CType(Bathrooms3.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(161).Value = Global.System.DBNull.Value
            End If
            If (YardFront.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(162).Value = CType(YardFront.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(162).Value = Global.System.DBNull.Value
            End If
            If (YardBack.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(163).Value = CType(YardBack.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(163).Value = Global.System.DBNull.Value
            End If
            If (YardFenced.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(164).Value = CType(YardFenced.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(164).Value = Global.System.DBNull.Value
            End If
            If (Parking1.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(165).Value = CType(Parking1.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(165).Value = Global.System.DBNull.Value
            End If
            If (Parking2.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(166).Value = CType(Parking2.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(166).Value = Global.System.DBNull.Value
            End If
            If (Parking3.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(167).Value = CType(Parking3.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(167).Value = Global.System.DBNull.Value
            End If
            If (ParkingTypeGarage.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(168).Value = CType(ParkingTypeGarage.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(168).Value = Global.System.DBNull.Value
            End If
            If (ParkingTypeCarport.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(169).Value = CType(ParkingTypeCarport.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(169).Value = Global.System.DBNull.Value
            End If
            If (PoolPrivate.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(170).Value = CType(PoolPrivate.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(170).Value = Global.System.DBNull.Value
            End If
            If (PoolCommunity.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(171).Value = CType(PoolCommunity.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(171).Value = Global.System.DBNull.Value
            End If
            If (SpaPrivate.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(172).Value = CType(SpaPrivate.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(172).Value = Global.System.DBNull.Value
            End If
            If (SpaCommunity.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(173).Value = CType(SpaCommunity.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(173).Value = Global.System.DBNull.Value
            End If
            If (Gym.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(174).Value = CType(Gym.Value,Boolean)
            Else
                Me.Adapter.InsertCommand.Parameters(174).Value = Global.System.DBNull.Value
            End If
            If (CurrentAddressMoveInDate.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(175).Value = CType(CurrentAddressMoveInDate.Value,Date)
            Else
                Me.Adapter.InsertCommand.Parameters(175).Value = Global.System.DBNull.Value
            End If
            If (PriorAddressMoveInDate.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(176).Value = CType(PriorAddressMoveInDate.Value,Date)
            Else
                Me.Adapter.InsertCommand.Parameters(176).Value = Global.System.DBNull.Value
            End If
            If (PriorAddressMoveOutDate.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(177).Value = CType(PriorAddressMoveOutDate.Value,Date)
            Else
                Me.Adapter.InsertCommand.Parameters(177).Value = Global.System.DBNull.Value
            End If
            If (CurrentEmployer1StartDate.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(178).Value = CType(CurrentEmployer1StartDate.Value,Date)
            Else
                Me.Adapter.InsertCommand.Parameters(178).Value = Global.System.DBNull.Value
            End If
            If (CurrentEmployer2StartDate.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(179).Value = CType(CurrentEmployer2StartDate.Value,Date)
            Else
                Me.Adapter.InsertCommand.Parameters(179).Value = Global.System.DBNull.Value
            End If
            If (PriorEmployerStartDate.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(180).Value = CType(PriorEmployerStartDate.Value,Date)
            Else
                Me.Adapter.InsertCommand.Parameters(180).Value = Global.System.DBNull.Value
            End If
            If (PriorEmployerEndDate.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(181).Value = CType(PriorEmployerEndDate.Value,Date)
            Else
                Me.Adapter.InsertCommand.Parameters(181).Value = Global.System.DBNull.Value
            End If
            Dim previousConnectionState As Global.System.Data.ConnectionState = Me.Adapter.InsertCommand.Connection.State
            If ((Me.Adapter.InsertCommand.Connection.State And Global.System.Data.ConnectionState.Open)  _
                        <> Global.System.Data.ConnectionState.Open) Then
                Me.Adapter.InsertCommand.Connection.Open
            End If
            Try 
                Dim returnValue As Integer = Me.Adapter.InsertCommand.ExecuteNonQuery
                Return returnValue
            Finally
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                    Me.Adapter.InsertCommand.Connection.Close
                End If
            End Try
        End Function
        
    End Class
    
End Namespace
