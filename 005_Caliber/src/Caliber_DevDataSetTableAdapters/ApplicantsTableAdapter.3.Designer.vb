Namespace Caliber_DevDataSetTableAdapters
    
    Partial Public Class ApplicantsTableAdapter
        Inherits Global.System.ComponentModel.Component
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Update, True)>  _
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
                    ByVal Original_PriorEmployerEndDate As Global.System.Nullable(Of Date),  _
                    ByVal ApplicantID As Integer) As Integer
            If (Title1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(0).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(0).Value = CType(Title1, String)
            End If
            If (FirstName1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(1).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(1).Value = CType(FirstName1, String)
            End If
            If (MiddleInitial1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(2).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(2).Value = CType(MiddleInitial1, String)
            End If
            If (LastName1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(3).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(3).Value = CType(LastName1, String)
            End If
            If (Suffix1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(4).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(4).Value = CType(Suffix1, String)
            End If
            If (Title2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(5).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(5).Value = CType(Title2, String)
            End If
            If (FirstName2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(6).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(6).Value = CType(FirstName2, String)
            End If
            If (MiddleInitial2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(7).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(7).Value = CType(MiddleInitial2, String)
            End If
            If (LastName2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(8).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(8).Value = CType(LastName2, String)
            End If
            If (Suffix2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(9).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(9).Value = CType(Suffix2, String)
            End If
            If (Entity Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(10).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(10).Value = CType(Entity, String)
            End If
            If (DisplayName Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(11).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(11).Value = CType(DisplayName, String)
            End If
            If (UnitNumber Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(12).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(12).Value = CType(UnitNumber, String)
            End If
            If (Address1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(13).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(13).Value = CType(Address1, String)
            End If
            If (Address2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(14).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(14).Value = CType(Address2, String)
            End If
            If (City Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(15).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(15).Value = CType(City, String)
            End If
            If (State Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(16).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(16).Value = CType(State, String)
            End If
            If (ZipCode Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(17).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(17).Value = CType(ZipCode, String)
            End If
            If (Country Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(18).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(18).Value = CType(Country, String)
            End If
            If (HomePhone Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(19).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(19).Value = CType(HomePhone, String)
            End If
            If (WorkPhone Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(20).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(20).Value = CType(WorkPhone, String)
            End If
            If (Email1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(21).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(21).Value = CType(Email1, String)
            End If
            If (Email2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(22).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(22).Value = CType(Email2, String)
            End If
            If (DOB1.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(23).Value = CType(DOB1.Value, Date)
            Else
                Me.Adapter.UpdateCommand.Parameters(23).Value = Global.System.DBNull.Value
            End If
            If (DOB2.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(24).Value = CType(DOB2.Value, Date)
            Else
                Me.Adapter.UpdateCommand.Parameters(24).Value = Global.System.DBNull.Value
            End If
            If (DOB1Set.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(25).Value = CType(DOB1Set.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(25).Value = Global.System.DBNull.Value
            End If
            If (DOB2Set.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(26).Value = CType(DOB2Set.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(26).Value = Global.System.DBNull.Value
            End If
            If (SSN1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(27).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(27).Value = CType(SSN1, String)
            End If
            If (SSN2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(28).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(28).Value = CType(SSN2, String)
            End If
            If (AddressOnLicense Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(29).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(29).Value = CType(AddressOnLicense, String)
            End If
            If (FormerLastNames1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(30).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(30).Value = CType(FormerLastNames1, String)
            End If
            If (FormerLastNames2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(31).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(31).Value = CType(FormerLastNames2, String)
            End If
            If (Height1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(32).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(32).Value = CType(Height1, String)
            End If
            If (Height2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(33).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(33).Value = CType(Height2, String)
            End If
            If (Weight1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(34).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(34).Value = CType(Weight1, String)
            End If
            If (Weight2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(35).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(35).Value = CType(Weight2, String)
            End If
            If (Sex1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(36).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(36).Value = CType(Sex1, String)
            End If
            If (Sex2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(37).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(37).Value = CType(Sex2, String)
            End If
            If (EyeColor1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(38).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(38).Value = CType(EyeColor1, String)
            End If
            If (EyeColor2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(39).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(39).Value = CType(EyeColor2, String)
            End If
            If (Hair1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(40).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(40).Value = CType(Hair1, String)
            End If
            If (Hair2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(41).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(41).Value = CType(Hair2, String)
            End If
            If (MaritalStatus.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(42).Value = CType(MaritalStatus.Value, Integer)
            Else
                Me.Adapter.UpdateCommand.Parameters(42).Value = Global.System.DBNull.Value
            End If
            If (USCitizen1.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(43).Value = CType(USCitizen1.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(43).Value = Global.System.DBNull.Value
            End If
            If (USCitizen2.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(44).Value = CType(USCitizen2.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(44).Value = Global.System.DBNull.Value
            End If
            If (Smoker.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(45).Value = CType(Smoker.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(45).Value = Global.System.DBNull.Value
            End If
            If (Animals.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(46).Value = CType(Animals.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(46).Value = Global.System.DBNull.Value
            End If
            If (AnimalInfo Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(47).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(47).Value = CType(AnimalInfo, String)
            End If
            If (CurrentRent.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(48).Value = CType(CurrentRent.Value, Decimal)
            Else
                Me.Adapter.UpdateCommand.Parameters(48).Value = Global.System.DBNull.Value
            End If
            If (CurrentApartmentName Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(49).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(49).Value = CType(CurrentApartmentName, String)
            End If
            If (CurrentOwnerManagerName Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(50).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(50).Value = CType(CurrentOwnerManagerName, String)
            End If
            If (CurrentOwnerManagerPhone Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(51).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(51).Value = CType(CurrentOwnerManagerPhone, String)
            End If
            If (CurrentReasonForLeaving Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(52).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(52).Value = CType(CurrentReasonForLeaving, String)
            End If
            If (PriorUnitNumber Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(53).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(53).Value = CType(PriorUnitNumber, String)
            End If
            If (PriorAddress1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(54).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(54).Value = CType(PriorAddress1, String)
            End If
            If (PriorAddress2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(55).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(55).Value = CType(PriorAddress2, String)
            End If
            If (PriorCity Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(56).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(56).Value = CType(PriorCity, String)
            End If
            If (PriorState Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(57).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(57).Value = CType(PriorState, String)
            End If
            If (PriorZipCode Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(58).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(58).Value = CType(PriorZipCode, String)
            End If
            If (PriorCountry Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(59).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(59).Value = CType(PriorCountry, String)
            End If
            If (PriorRent.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(60).Value = CType(PriorRent.Value, Decimal)
            Else
                Me.Adapter.UpdateCommand.Parameters(60).Value = Global.System.DBNull.Value
            End If
            If (PriorApartmentName Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(61).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(61).Value = CType(PriorApartmentName, String)
            End If
            If (PriorOwnerManagerName Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(62).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(62).Value = CType(PriorOwnerManagerName, String)
            End If
            If (PriorOwnerManagerPhone Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(63).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(63).Value = CType(PriorOwnerManagerPhone, String)
            End If
            If (PriorReasonForLeaving Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(64).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(64).Value = CType(PriorReasonForLeaving, String)
            End If
            If (CurrentEmployer1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(65).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(65).Value = CType(CurrentEmployer1, String)
            End If
            If (CurrentEmployer1Address1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(66).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(66).Value = CType(CurrentEmployer1Address1, String)
            End If
            If (CurrentEmployer1Address2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(67).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(67).Value = CType(CurrentEmployer1Address2, String)
            End If
            If (CurrentEmployer1City Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(68).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(68).Value = CType(CurrentEmployer1City, String)
            End If
            If (CurrentEmployer1State Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(69).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(69).Value = CType(CurrentEmployer1State, String)
            End If
            If (CurrentEmployer1ZipCode Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(70).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(70).Value = CType(CurrentEmployer1ZipCode, String)
            End If
            If (CurrentEmployer1Country Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(71).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(71).Value = CType(CurrentEmployer1Country, String)
            End If
            If (CurrentEmployer1Phone Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(72).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(72).Value = CType(CurrentEmployer1Phone, String)
            End If
            If (CurrentEmployer1Position Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(73).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(73).Value = CType(CurrentEmployer1Position, String)
            End If
            If (CurrentEmployer1MonthlyIncome.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(74).Value = CType(CurrentEmployer1MonthlyIncome.Value, Decimal)
            Else
                Me.Adapter.UpdateCommand.Parameters(74).Value = Global.System.DBNull.Value
            End If
            If (CurrentEmployer1SupervisorName Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(75).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(75).Value = CType(CurrentEmployer1SupervisorName, String)
            End If
            If (CurrentEmployer1SupervisorPhone Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(76).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(76).Value = CType(CurrentEmployer1SupervisorPhone, String)
            End If
            If (CurrentEmployer2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(77).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(77).Value = CType(CurrentEmployer2, String)
            End If
            If (CurrentEmployer2Address1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(78).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(78).Value = CType(CurrentEmployer2Address1, String)
            End If
            If (CurrentEmployer2Address2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(79).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(79).Value = CType(CurrentEmployer2Address2, String)
            End If
            If (CurrentEmployer2City Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(80).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(80).Value = CType(CurrentEmployer2City, String)
            End If
            If (CurrentEmployer2State Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(81).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(81).Value = CType(CurrentEmployer2State, String)
            End If
            If (CurrentEmployer2ZipCode Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(82).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(82).Value = CType(CurrentEmployer2ZipCode, String)
            End If
            If (CurrentEmployer2Country Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(83).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(83).Value = CType(CurrentEmployer2Country, String)
            End If
            If (CurrentEmployer2Phone Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(84).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(84).Value = CType(CurrentEmployer2Phone, String)
            End If
            If (CurrentEmployer2Position Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(85).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(85).Value = CType(CurrentEmployer2Position, String)
            End If
            If (CurrentEmployer2MonthlyIncome.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(86).Value = CType(CurrentEmployer2MonthlyIncome.Value, Decimal)
            Else
                Me.Adapter.UpdateCommand.Parameters(86).Value = Global.System.DBNull.Value
            End If
            If (CurrentEmployer2SupervisorName Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(87).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(87).Value = CType(CurrentEmployer2SupervisorName, String)
            End If
            If (CurrentEmployer2SupervisorPhone Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(88).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(88).Value = CType(CurrentEmployer2SupervisorPhone, String)
            End If
            If (PriorEmployer Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(89).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(89).Value = CType(PriorEmployer, String)
            End If
            If (PriorEmployerAddress1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(90).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(90).Value = CType(PriorEmployerAddress1, String)
            End If
            If (PriorEmployerAddress2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(91).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(91).Value = CType(PriorEmployerAddress2, String)
            End If
            If (PriorEmployerCity Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(92).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(92).Value = CType(PriorEmployerCity, String)
            End If
            If (PriorEmployerState Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(93).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(93).Value = CType(PriorEmployerState, String)
            End If
            If (PriorEmployerZipCode Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(94).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(94).Value = CType(PriorEmployerZipCode, String)
            End If
            If (PriorEmployerCountry Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(95).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(95).Value = CType(PriorEmployerCountry, String)
            End If
            If (PriorEmployerPhone Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(96).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(96).Value = CType(PriorEmployerPhone, String)
            End If
            If (PriorEmployerPosition Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(97).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(97).Value = CType(PriorEmployerPosition, String)
            End If
            If (PriorEmployerMonthlyIncome.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(98).Value = CType(PriorEmployerMonthlyIncome.Value, Decimal)
            Else
                Me.Adapter.UpdateCommand.Parameters(98).Value = Global.System.DBNull.Value
            End If
            If (PriorEmployerSupervisorName Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(99).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(99).Value = CType(PriorEmployerSupervisorName, String)
            End If
            If (PriorEmployerSupervisorPhone Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(100).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(100).Value = CType(PriorEmployerSupervisorPhone, String)
            End If
            If (BankName Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(101).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(101).Value = CType(BankName, String)
            End If
            If (BankCity Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(102).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(102).Value = CType(BankCity, String)
            End If
            If (BankState Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(103).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(103).Value = CType(BankState, String)
            End If
            If (BankZipCode Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(104).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(104).Value = CType(BankZipCode, String)
            End If
            If (MajorCreditCards Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(105).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(105).Value = CType(MajorCreditCards, String)
            End If
            If (OtherIncome Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(106).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(106).Value = CType(OtherIncome, String)
            End If
            If (PastCreditProblems Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(107).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(107).Value = CType(PastCreditProblems, String)
            End If
            If (Evicted.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(108).Value = CType(Evicted.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(108).Value = Global.System.DBNull.Value
            End If
            If (EarlyTermination.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(109).Value = CType(EarlyTermination.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(109).Value = Global.System.DBNull.Value
            End If
            If (Bankruptcy.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(110).Value = CType(Bankruptcy.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(110).Value = Global.System.DBNull.Value
            End If
            If (SuedForRent.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(111).Value = CType(SuedForRent.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(111).Value = Global.System.DBNull.Value
            End If
            If (SuedForDamage.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(112).Value = CType(SuedForDamage.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(112).Value = Global.System.DBNull.Value
            End If
            If (FelonyConviction.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(113).Value = CType(FelonyConviction.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(113).Value = Global.System.DBNull.Value
            End If
            If (FelonyPending.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(114).Value = CType(FelonyPending.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(114).Value = Global.System.DBNull.Value
            End If
            If (FelonyInfo Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(115).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(115).Value = CType(FelonyInfo, String)
            End If
            If (Referred.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(116).Value = CType(Referred.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(116).Value = Global.System.DBNull.Value
            End If
            If (LocatorAgentCompanyName Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(117).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(117).Value = CType(LocatorAgentCompanyName, String)
            End If
            If (LocatorAgentName Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(118).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(118).Value = CType(LocatorAgentName, String)
            End If
            If (OtherReferredBy Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(119).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(119).Value = CType(OtherReferredBy, String)
            End If
            If (SelfReferred.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(120).Value = CType(SelfReferred.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(120).Value = Global.System.DBNull.Value
            End If
            If (SelfReferredSourceType.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(121).Value = CType(SelfReferredSourceType.Value, Integer)
            Else
                Me.Adapter.UpdateCommand.Parameters(121).Value = Global.System.DBNull.Value
            End If
            If (SelfReferredSourceInfo Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(122).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(122).Value = CType(SelfReferredSourceInfo, String)
            End If
            If (EmergencyContactName Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(123).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(123).Value = CType(EmergencyContactName, String)
            End If
            If (EmergencyContactAddress Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(124).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(124).Value = CType(EmergencyContactAddress, String)
            End If
            If (EmergencyContactCity Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(125).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(125).Value = CType(EmergencyContactCity, String)
            End If
            If (EmergencyContactState Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(126).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(126).Value = CType(EmergencyContactState, String)
            End If
            If (EmergencyContactZipCode Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(127).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(127).Value = CType(EmergencyContactZipCode, String)
            End If
            If (EmergencyContactWorkPhone Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(128).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(128).Value = CType(EmergencyContactWorkPhone, String)
            End If
            If (EmergencyContactHomePhone Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(129).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(129).Value = CType(EmergencyContactHomePhone, String)
            End If
            If (EmergencyContactCellPhone Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(130).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(130).Value = CType(EmergencyContactCellPhone, String)
            End If
            If (EmergencyContactRelationship Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(131).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(131).Value = CType(EmergencyContactRelationship, String)
            End If
            If (EntryAffidavitPerson.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(132).Value = CType(EntryAffidavitPerson.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(132).Value = Global.System.DBNull.Value
            End If
            If (IsDeleted.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(133).Value = CType(IsDeleted.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(133).Value = Global.System.DBNull.Value
            End If
            If (DateCreated.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(134).Value = CType(DateCreated.Value, Date)
            Else
                Me.Adapter.UpdateCommand.Parameters(134).Value = Global.System.DBNull.Value
            End If
            If (CreatedBy.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(135).Value = CType(CreatedBy.Value, Integer)
            Else
                Me.Adapter.UpdateCommand.Parameters(135).Value = Global.System.DBNull.Value
            End If
            If (LastModified.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(136).Value = CType(LastModified.Value, Date)
            Else
                Me.Adapter.UpdateCommand.Parameters(136).Value = Global.System.DBNull.Value
            End If
            If (ModifiedBy.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(137).Value = CType(ModifiedBy.Value, Integer)
            Else
                Me.Adapter.UpdateCommand.Parameters(137).Value = Global.System.DBNull.Value
            End If
            If (CellPhone1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(138).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(138).Value = CType(CellPhone1, String)
            End If
            If (CellPhone2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(139).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(139).Value = CType(CellPhone2, String)
            End If
            If (IDNumber1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(140).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(140).Value = CType(IDNumber1, String)
            End If
            If (IDNumber2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(141).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(141).Value = CType(IDNumber2, String)
            End If
            If (IDSource1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(142).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(142).Value = CType(IDSource1, String)
            End If
            If (IDSource2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(143).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(143).Value = CType(IDSource2, String)
            End If
            If (EntryAffidavitSpouse.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(144).Value = CType(EntryAffidavitSpouse.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(144).Value = Global.System.DBNull.Value
            End If
            If (EntryAffidavitParent.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(145).Value = CType(EntryAffidavitParent.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(145).Value = Global.System.DBNull.Value
            End If
            If (EntryAffidavitChild.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(146).Value = CType(EntryAffidavitChild.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(146).Value = Global.System.DBNull.Value
            End If
            If (SingleFamily.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(147).Value = CType(SingleFamily.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(147).Value = Global.System.DBNull.Value
            End If
            If (Townhome.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(148).Value = CType(Townhome.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(148).Value = Global.System.DBNull.Value
            End If
            If (Duplex.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(149).Value = CType(Duplex.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(149).Value = Global.System.DBNull.Value
            End If
            If (Apartment.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(150).Value = CType(Apartment.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(150).Value = Global.System.DBNull.Value
            End If
            If (Condo.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(151).Value = CType(Condo.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(151).Value = Global.System.DBNull.Value
            End If
            If (Transient.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(152).Value = CType(Transient.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(152).Value = Global.System.DBNull.Value
            End If
            If (Studio.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(153).Value = CType(Studio.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(153).Value = Global.System.DBNull.Value
            End If
            If (Bedrooms1.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(154).Value = CType(Bedrooms1.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(154).Value = Global.System.DBNull.Value
            End If
            If (Bedrooms2.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(155).Value = CType(Bedrooms2.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(155).Value = Global.System.DBNull.Value
            End If
            If (Bedrooms3.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(156).Value = CType(Bedrooms3.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(156).Value = Global.System.DBNull.Value
            End If
            If (Bedrooms4.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(157).Value = CType(Bedrooms4.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(157).Value = Global.System.DBNull.Value
            End If
            If (Bathrooms1.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(158).Value = CType(Bathrooms1.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(158).Value = Global.System.DBNull.Value
            End If
            If (Bathrooms1andHalf.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(159).Value = CType(Bathrooms1andHalf.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(159).Value = Global.System.DBNull.Value
            End If
            If (Bathrooms2.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(160).Value = CType(Bathrooms2.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(160).Value = Global.System.DBNull.Value
            End If
            If (Bathrooms3.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(161).Value = CType(Bathrooms3.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(161).Value = Global.System.DBNull.Value
            End If
            If (YardFront.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(162).Value = CType(YardFront.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(162).Value = Global.System.DBNull.Value
            End If
            If (YardBack.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(163).Value = CType(YardBack.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(163).Value = Global.System.DBNull.Value
            End If
            If (YardFenced.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(164).Value = CType(YardFenced.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(164).Value = Global.System.DBNull.Value
            End If
            If (Parking1.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(165).Value = CType(Parking1.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(165).Value = Global.System.DBNull.Value
            End If
            If (Parking2.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(166).Value = CType(Parking2.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(166).Value = Global.System.DBNull.Value
            End If
            If (Parking3.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(167).Value = CType(Parking3.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(167).Value = Global.System.DBNull.Value
            End If
            If (ParkingTypeGarage.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(168).Value = CType(ParkingTypeGarage.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(168).Value = Global.System.DBNull.Value
            End If
            If (ParkingTypeCarport.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(169).Value = CType(ParkingTypeCarport.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(169).Value = Global.System.DBNull.Value
            End If
            If (PoolPrivate.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(170).Value = CType(PoolPrivate.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(170).Value = Global.System.DBNull.Value
            End If
            If (PoolCommunity.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(171).Value = CType(PoolCommunity.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(171).Value = Global.System.DBNull.Value
            End If
            If (SpaPrivate.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(172).Value = CType(SpaPrivate.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(172).Value = Global.System.DBNull.Value
            End If
            If (SpaCommunity.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(173).Value = CType(SpaCommunity.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(173).Value = Global.System.DBNull.Value
            End If
            If (Gym.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(174).Value = CType(Gym.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(174).Value = Global.System.DBNull.Value
            End If
            If (CurrentAddressMoveInDate.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(175).Value = CType(CurrentAddressMoveInDate.Value, Date)
            Else
                Me.Adapter.UpdateCommand.Parameters(175).Value = Global.System.DBNull.Value
            End If
            If (PriorAddressMoveInDate.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(176).Value = CType(PriorAddressMoveInDate.Value, Date)
            Else
                Me.Adapter.UpdateCommand.Parameters(176).Value = Global.System.DBNull.Value
            End If
            If (PriorAddressMoveOutDate.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(177).Value = CType(PriorAddressMoveOutDate.Value, Date)
            Else
                Me.Adapter.UpdateCommand.Parameters(177).Value = Global.System.DBNull.Value
            End If
            If (CurrentEmployer1StartDate.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(178).Value = CType(CurrentEmployer1StartDate.Value, Date)
            Else
                Me.Adapter.UpdateCommand.Parameters(178).Value = Global.System.DBNull.Value
            End If
            If (CurrentEmployer2StartDate.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(179).Value = CType(CurrentEmployer2StartDate.Value, Date)
            Else
                Me.Adapter.UpdateCommand.Parameters(179).Value = Global.System.DBNull.Value
            End If
            If (PriorEmployerStartDate.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(180).Value = CType(PriorEmployerStartDate.Value, Date)
            Else
                Me.Adapter.UpdateCommand.Parameters(180).Value = Global.System.DBNull.Value
            End If
            If (PriorEmployerEndDate.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(181).Value = CType(PriorEmployerEndDate.Value, Date)
            Else
                Me.Adapter.UpdateCommand.Parameters(181).Value = Global.System.DBNull.Value
            End If
            Me.Adapter.UpdateCommand.Parameters(182).Value = CType(Original_ApplicantID, Integer)
            If (Original_Title1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(183).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(184).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(183).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(184).Value = CType(Original_Title1, String)
            End If
            If (Original_FirstName1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(185).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(186).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(185).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(186).Value = CType(Original_FirstName1, String)
            End If
            If (Original_MiddleInitial1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(187).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(188).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(187).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(188).Value = CType(Original_MiddleInitial1, String)
            End If
            If (Original_LastName1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(189).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(190).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(189).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(190).Value = CType(Original_LastName1, String)
            End If
            If (Original_Suffix1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(191).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(192).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(191).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(192).Value = CType(Original_Suffix1, String)
            End If
            If (Original_Title2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(193).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(194).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(193).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(194).Value = CType(Original_Title2, String)
            End If
            If (Original_FirstName2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(195).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(196).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(195).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(196).Value = CType(Original_FirstName2, String)
            End If
            If (Original_MiddleInitial2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(197).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(198).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(197).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(198).Value = CType(Original_MiddleInitial2, String)
            End If
            If (Original_LastName2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(199).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(200).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(199).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(200).Value = CType(Original_LastName2, String)
            End If
            If (Original_Suffix2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(201).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(202).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(201).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(202).Value = CType(Original_Suffix2, String)
            End If
            If (Original_Entity Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(203).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(204).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(203).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(204).Value = CType(Original_Entity, String)
            End If
            If (Original_DisplayName Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(205).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(206).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(205).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(206).Value = CType(Original_DisplayName, String)
            End If
            If (Original_UnitNumber Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(207).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(208).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(207).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(208).Value = CType(Original_UnitNumber, String)
            End If
            If (Original_Address1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(209).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(210).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(209).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(210).Value = CType(Original_Address1, String)
            End If
            If (Original_Address2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(211).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(212).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(211).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(212).Value = CType(Original_Address2, String)
            End If
            If (Original_City Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(213).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(214).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(213).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(214).Value = CType(Original_City, String)
            End If
            If (Original_State Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(215).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(216).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(215).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(216).Value = CType(Original_State, String)
            End If
            If (Original_ZipCode Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(217).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(218).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(217).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(218).Value = CType(Original_ZipCode, String)
            End If
            If (Original_Country Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(219).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(220).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(219).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(220).Value = CType(Original_Country, String)
            End If
            If (Original_HomePhone Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(221).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(222).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(221).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(222).Value = CType(Original_HomePhone, String)
            End If
            If (Original_WorkPhone Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(223).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(224).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(223).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(224).Value = CType(Original_WorkPhone, String)
            End If
            If (Original_DOB1.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(225).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(226).Value = CType(Original_DOB1.Value, Date)
            Else
                Me.Adapter.UpdateCommand.Parameters(225).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(226).Value = Global.System.DBNull.Value
            End If
            If (Original_DOB2.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(227).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(228).Value = CType(Original_DOB2.Value, Date)
            Else
                Me.Adapter.UpdateCommand.Parameters(227).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(228).Value = Global.System.DBNull.Value
            End If
            If (Original_DOB1Set.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(229).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(230).Value = CType(Original_DOB1Set.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(229).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(230).Value = Global.System.DBNull.Value
            End If
            If (Original_DOB2Set.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(231).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(232).Value = CType(Original_DOB2Set.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(231).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(232).Value = Global.System.DBNull.Value
            End If
            If (Original_Height1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(233).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(234).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(233).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(234).Value = CType(Original_Height1, String)
            End If
            If (Original_Height2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(235).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(236).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(235).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(236).Value = CType(Original_Height2, String)
            End If
            If (Original_Weight1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(237).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(238).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(237).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(238).Value = CType(Original_Weight1, String)
            End If
            If (Original_Weight2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(239).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(240).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(239).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(240).Value = CType(Original_Weight2, String)
            End If
            If (Original_Sex1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(241).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(242).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(241).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(242).Value = CType(Original_Sex1, String)
            End If
            If (Original_Sex2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(243).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(244).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(243).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(244).Value = CType(Original_Sex2, String)
            End If
            If (Original_EyeColor1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(245).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(246).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(245).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(246).Value = CType(Original_EyeColor1, String)
            End If
            If (Original_EyeColor2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(247).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(248).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(247).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(248).Value = CType(Original_EyeColor2, String)
            End If
            If (Original_Hair1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(249).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(250).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(249).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(250).Value = CType(Original_Hair1, String)
            End If
            If (Original_Hair2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(251).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(252).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(251).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(252).Value = CType(Original_Hair2, String)
            End If
            If (Original_MaritalStatus.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(253).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(254).Value = CType(Original_MaritalStatus.Value, Integer)
            Else
                Me.Adapter.UpdateCommand.Parameters(253).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(254).Value = Global.System.DBNull.Value
            End If
            If (Original_USCitizen1.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(255).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(256).Value = CType(Original_USCitizen1.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(255).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(256).Value = Global.System.DBNull.Value
            End If
            If (Original_USCitizen2.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(257).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(258).Value = CType(Original_USCitizen2.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(257).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(258).Value = Global.System.DBNull.Value
            End If
            If (Original_Smoker.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(259).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(260).Value = CType(Original_Smoker.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(259).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(260).Value = Global.System.DBNull.Value
            End If
            If (Original_Animals.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(261).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(262).Value = CType(Original_Animals.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(261).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(262).Value = Global.System.DBNull.Value
            End If
            If (Original_CurrentRent.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(263).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(264).Value = CType(Original_CurrentRent.Value, Decimal)
            Else
                Me.Adapter.UpdateCommand.Parameters(263).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(264).Value = Global.System.DBNull.Value
            End If
            If (Original_CurrentOwnerManagerPhone Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(265).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(266).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(265).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(266).Value = CType(Original_CurrentOwnerManagerPhone, String)
            End If
            If (Original_PriorUnitNumber Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(267).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(268).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(267).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(268).Value = CType(Original_PriorUnitNumber, String)
            End If
            If (Original_PriorAddress1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(269).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(270).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(269).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(270).Value = CType(Original_PriorAddress1, String)
            End If
            If (Original_PriorAddress2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(271).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(272).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(271).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(272).Value = CType(Original_PriorAddress2, String)
            End If
            If (Original_PriorCity Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(273).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(274).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(273).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(274).Value = CType(Original_PriorCity, String)
            End If
            If (Original_PriorState Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(275).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(276).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(275).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(276).Value = CType(Original_PriorState, String)
            End If
            If (Original_PriorZipCode Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(277).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(278).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(277).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(278).Value = CType(Original_PriorZipCode, String)
            End If
            If (Original_PriorCountry Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(279).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(280).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(279).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(280).Value = CType(Original_PriorCountry, String)
            End If
            If (Original_PriorRent.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(281).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(282).Value = CType(Original_PriorRent.Value, Decimal)
            Else
                Me.Adapter.UpdateCommand.Parameters(281).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(282).Value = Global.System.DBNull.Value
            End If
            If (Original_PriorOwnerManagerPhone Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(283).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(284).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(283).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(284).Value = CType(Original_PriorOwnerManagerPhone, String)
            End If
            If (Original_CurrentEmployer1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(285).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(286).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(285).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(286).Value = CType(Original_CurrentEmployer1, String)
            End If
            If (Original_CurrentEmployer1Address1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(287).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(288).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(287).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(288).Value = CType(Original_CurrentEmployer1Address1, String)
            End If
            If (Original_CurrentEmployer1Address2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(289).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(290).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(289).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(290).Value = CType(Original_CurrentEmployer1Address2, String)
            End If
            If (Original_CurrentEmployer1City Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(291).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(292).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(291).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(292).Value = CType(Original_CurrentEmployer1City, String)
            End If
            If (Original_CurrentEmployer1State Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(293).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(294).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(293).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(294).Value = CType(Original_CurrentEmployer1State, String)
            End If
            If (Original_CurrentEmployer1ZipCode Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(295).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(296).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(295).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(296).Value = CType(Original_CurrentEmployer1ZipCode, String)
            End If
            If (Original_CurrentEmployer1Country Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(297).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(298).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(297).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(298).Value = CType(Original_CurrentEmployer1Country, String)
            End If
            If (Original_CurrentEmployer1Phone Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(299).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(300).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(299).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(300).Value = CType(Original_CurrentEmployer1Phone, String)
            End If
            If (Original_CurrentEmployer1Position Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(301).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(302).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(301).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(302).Value = CType(Original_CurrentEmployer1Position, String)
            End If
            If (Original_CurrentEmployer1MonthlyIncome.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(303).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(304).Value = CType(Original_CurrentEmployer1MonthlyIncome.Value, Decimal)
            Else
                Me.Adapter.UpdateCommand.Parameters(303).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(304).Value = Global.System.DBNull.Value
            End If
            If (Original_CurrentEmployer1SupervisorName Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(305).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(306).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(305).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(306).Value = CType(Original_CurrentEmployer1SupervisorName, String)
            End If
            If (Original_CurrentEmployer1SupervisorPhone Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(307).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(308).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(307).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(308).Value = CType(Original_CurrentEmployer1SupervisorPhone, String)
            End If
            If (Original_CurrentEmployer2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(309).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(310).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(309).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(310).Value = CType(Original_CurrentEmployer2, String)
            End If
            If (Original_CurrentEmployer2Address1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(311).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(312).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(311).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(312).Value = CType(Original_CurrentEmployer2Address1, String)
            End If
            If (Original_CurrentEmployer2Address2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(313).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(314).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(313).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(314).Value = CType(Original_CurrentEmployer2Address2, String)
            End If
            If (Original_CurrentEmployer2City Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(315).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(316).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(315).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(316).Value = CType(Original_CurrentEmployer2City, String)
            End If
            If (Original_CurrentEmployer2State Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(317).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(318).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(317).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(318).Value = CType(Original_CurrentEmployer2State, String)
            End If
            If (Original_CurrentEmployer2ZipCode Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(319).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(320).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(319).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(320).Value = CType(Original_CurrentEmployer2ZipCode, String)
            End If
            If (Original_CurrentEmployer2Country Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(321).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(322).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(321).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(322).Value = CType(Original_CurrentEmployer2Country, String)
            End If
            If (Original_CurrentEmployer2Phone Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(323).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(324).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(323).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(324).Value = CType(Original_CurrentEmployer2Phone, String)
            End If
            If (Original_CurrentEmployer2Position Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(325).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(326).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(325).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(326).Value = CType(Original_CurrentEmployer2Position, String)
            End If
            If (Original_CurrentEmployer2MonthlyIncome.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(327).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(328).Value = CType(Original_CurrentEmployer2MonthlyIncome.Value, Decimal)
            Else
                Me.Adapter.UpdateCommand.Parameters(327).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(328).Value = Global.System.DBNull.Value
            End If
            If (Original_CurrentEmployer2SupervisorName Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(329).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(330).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(329).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(330).Value = CType(Original_CurrentEmployer2SupervisorName, String)
            End If
            If (Original_CurrentEmployer2SupervisorPhone Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(331).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(332).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(331).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(332).Value = CType(Original_CurrentEmployer2SupervisorPhone, String)
            End If
            If (Original_PriorEmployer Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(333).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(334).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(333).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(334).Value = CType(Original_PriorEmployer, String)
            End If
            If (Original_PriorEmployerAddress1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(335).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(336).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(335).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(336).Value = CType(Original_PriorEmployerAddress1, String)
            End If
            If (Original_PriorEmployerAddress2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(337).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(338).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(337).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(338).Value = CType(Original_PriorEmployerAddress2, String)
            End If
            If (Original_PriorEmployerCity Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(339).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(340).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(339).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(340).Value = CType(Original_PriorEmployerCity, String)
            End If
            If (Original_PriorEmployerState Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(341).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(342).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(341).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(342).Value = CType(Original_PriorEmployerState, String)
            End If
            If (Original_PriorEmployerZipCode Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(343).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(344).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(343).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(344).Value = CType(Original_PriorEmployerZipCode, String)
            End If
            If (Original_PriorEmployerCountry Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(345).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(346).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(345).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(346).Value = CType(Original_PriorEmployerCountry, String)
            End If
            If (Original_PriorEmployerPhone Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(347).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(348).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(347).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(348).Value = CType(Original_PriorEmployerPhone, String)
            End If
            If (Original_PriorEmployerPosition Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(349).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(350).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(349).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(350).Value = CType(Original_PriorEmployerPosition, String)
            End If
            If (Original_PriorEmployerMonthlyIncome.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(351).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(352).Value = CType(Original_PriorEmployerMonthlyIncome.Value, Decimal)
            Else
                Me.Adapter.UpdateCommand.Parameters(351).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(352).Value = Global.System.DBNull.Value
            End If
            If (Original_PriorEmployerSupervisorName Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(353).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(354).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(353).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(354).Value = CType(Original_PriorEmployerSupervisorName, String)
            End If
            If (Original_PriorEmployerSupervisorPhone Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(355).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(356).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(355).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(356).Value = CType(Original_PriorEmployerSupervisorPhone, String)
            End If
            If (Original_BankName Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(357).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(358).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(357).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(358).Value = CType(Original_BankName, String)
            End If
            If (Original_BankCity Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(359).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(360).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(359).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(360).Value = CType(Original_BankCity, String)
            End If
            If (Original_BankState Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(361).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(362).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(361).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(362).Value = CType(Original_BankState, String)
            End If
            If (Original_BankZipCode Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(363).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(364).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(363).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(364).Value = CType(Original_BankZipCode, String)
            End If
            If (Original_Evicted.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(365).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(366).Value = CType(Original_Evicted.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(365).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(366).Value = Global.System.DBNull.Value
            End If
            If (Original_EarlyTermination.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(367).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(368).Value = CType(Original_EarlyTermination.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(367).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(368).Value = Global.System.DBNull.Value
            End If
            If (Original_Bankruptcy.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(369).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(370).Value = CType(Original_Bankruptcy.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(369).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(370).Value = Global.System.DBNull.Value
            End If
            If (Original_SuedForRent.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(371).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(372).Value = CType(Original_SuedForRent.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(371).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(372).Value = Global.System.DBNull.Value
            End If
            If (Original_SuedForDamage.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(373).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(374).Value = CType(Original_SuedForDamage.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(373).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(374).Value = Global.System.DBNull.Value
            End If
            If (Original_FelonyConviction.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(375).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(376).Value = CType(Original_FelonyConviction.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(375).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(376).Value = Global.System.DBNull.Value
            End If
            If (Original_FelonyPending.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(377).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(378).Value = CType(Original_FelonyPending.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(377).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(378).Value = Global.System.DBNull.Value
            End If
            If (Original_Referred.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(379).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(380).Value = CType(Original_Referred.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(379).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(380).Value = Global.System.DBNull.Value
            End If
            If (Original_LocatorAgentCompanyName Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(381).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(382).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(381).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(382).Value = CType(Original_LocatorAgentCompanyName, String)
            End If
            If (Original_LocatorAgentName Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(383).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(384).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(383).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(384).Value = CType(Original_LocatorAgentName, String)
            End If
            If (Original_SelfReferred.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(385).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(386).Value = CType(Original_SelfReferred.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(385).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(386).Value = Global.System.DBNull.Value
            End If
            If (Original_SelfReferredSourceType.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(387).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(388).Value = CType(Original_SelfReferredSourceType.Value, Integer)
            Else
                Me.Adapter.UpdateCommand.Parameters(387).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(388).Value = Global.System.DBNull.Value
            End If
            If (Original_EmergencyContactName Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(389).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(390).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(389).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(390).Value = CType(Original_EmergencyContactName, String)
            End If
            If (Original_EmergencyContactAddress Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(391).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(392).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(391).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(392).Value = CType(Original_EmergencyContactAddress, String)
            End If
            If (Original_EmergencyContactCity Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(393).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(394).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(393).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(394).Value = CType(Original_EmergencyContactCity, String)
            End If
            If (Original_EmergencyContactState Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(395).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(396).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(395).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(396).Value = CType(Original_EmergencyContactState, String)
            End If
            If (Original_EmergencyContactZipCode Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(397).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(398).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(397).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(398).Value = CType(Original_EmergencyContactZipCode, String)
            End If
            If (Original_EmergencyContactWorkPhone Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(399).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(400).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(399).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(400).Value = CType(Original_EmergencyContactWorkPhone, String)
            End If
            If (Original_EmergencyContactHomePhone Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(401).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(402).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(401).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(402).Value = CType(Original_EmergencyContactHomePhone, String)
            End If
            If (Original_EmergencyContactCellPhone Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(403).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(404).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(403).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(404).Value = CType(Original_EmergencyContactCellPhone, String)
            End If
            If (Original_EmergencyContactRelationship Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(405).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(406).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(405).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(406).Value = CType(Original_EmergencyContactRelationship, String)
            End If
            If (Original_EntryAffidavitPerson.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(407).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(408).Value = CType(Original_EntryAffidavitPerson.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(407).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(408).Value = Global.System.DBNull.Value
            End If
            If (Original_IsDeleted.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(409).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(410).Value = CType(Original_IsDeleted.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(409).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(410).Value = Global.System.DBNull.Value
            End If
            If (Original_DateCreated.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(411).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(412).Value = CType(Original_DateCreated.Value, Date)
            Else
                Me.Adapter.UpdateCommand.Parameters(411).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(412).Value = Global.System.DBNull.Value
            End If
            If (Original_CreatedBy.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(413).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(414).Value = CType(Original_CreatedBy.Value, Integer)
            Else
                Me.Adapter.UpdateCommand.Parameters(413).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(414).Value = Global.System.DBNull.Value
            End If
            If (Original_LastModified.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(415).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(416).Value = CType(Original_LastModified.Value, Date)
            Else
                Me.Adapter.UpdateCommand.Parameters(415).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(416).Value = Global.System.DBNull.Value
            End If
            If (Original_ModifiedBy.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(417).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(418).Value = CType(Original_ModifiedBy.Value, Integer)
            Else
                Me.Adapter.UpdateCommand.Parameters(417).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(418).Value = Global.System.DBNull.Value
            End If
            If (Original_CellPhone1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(419).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(420).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(419).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(420).Value = CType(Original_CellPhone1, String)
            End If
            If (Original_CellPhone2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(421).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(422).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(421).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(422).Value = CType(Original_CellPhone2, String)
            End If
            If (Original_IDNumber1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(423).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(424).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(423).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(424).Value = CType(Original_IDNumber1, String)
            End If
            If (Original_IDNumber2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(425).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(426).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(425).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(426).Value = CType(Original_IDNumber2, String)
            End If
            If (Original_IDSource1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(427).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(428).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(427).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(428).Value = CType(Original_IDSource1, String)
            End If
            If (Original_IDSource2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(429).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(430).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(429).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(430).Value = CType(Original_IDSource2, String)
            End If
            If (Original_EntryAffidavitSpouse.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(431).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(432).Value = CType(Original_EntryAffidavitSpouse.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(431).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(432).Value = Global.System.DBNull.Value
            End If
            If (Original_EntryAffidavitParent.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(433).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(434).Value = CType(Original_EntryAffidavitParent.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(433).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(434).Value = Global.System.DBNull.Value
            End If
            If (Original_EntryAffidavitChild.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(435).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(436).Value = CType(Original_EntryAffidavitChild.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(435).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(436).Value = Global.System.DBNull.Value
            End If
            If (Original_SingleFamily.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(437).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(438).Value = CType(Original_SingleFamily.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(437).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(438).Value = Global.System.DBNull.Value
            End If
            If (Original_Townhome.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(439).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(440).Value = CType(Original_Townhome.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(439).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(440).Value = Global.System.DBNull.Value
            End If
            If (Original_Duplex.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(441).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(442).Value = CType(Original_Duplex.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(441).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(442).Value = Global.System.DBNull.Value
            End If
            If (Original_Apartment.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(443).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(444).Value = CType(Original_Apartment.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(443).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(444).Value = Global.System.DBNull.Value
            End If
            If (Original_Condo.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(445).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(446).Value = CType(Original_Condo.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(445).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(446).Value = Global.System.DBNull.Value
            End If
            If (Original_Transient.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(447).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(448).Value = CType(Original_Transient.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(447).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(448).Value = Global.System.DBNull.Value
            End If
            If (Original_Studio.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(449).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(450).Value = CType(Original_Studio.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(449).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(450).Value = Global.System.DBNull.Value
            End If
            If (Original_Bedrooms1.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(451).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(452).Value = CType(Original_Bedrooms1.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(451).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(452).Value = Global.System.DBNull.Value
            End If
            If (Original_Bedrooms2.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(453).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(454).Value = CType(Original_Bedrooms2.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(453).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(454).Value = Global.System.DBNull.Value
            End If
            If (Original_Bedrooms3.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(455).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(456).Value = CType(Original_Bedrooms3.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(455).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(456).Value = Global.System.DBNull.Value
            End If
            If (Original_Bedrooms4.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(457).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(458).Value = CType(Original_Bedrooms4.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(457).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(458).Value = Global.System.DBNull.Value
            End If
            If (Original_Bathrooms1.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(459).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(460).Value = CType(Original_Bathrooms1.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(459).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(460).Value = Global.System.DBNull.Value
            End If
            If (Original_Bathrooms1andHalf.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(461).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(462).Value = CType(Original_Bathrooms1andHalf.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(461).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(462).Value = Global.System.DBNull.Value
            End If
            If (Original_Bathrooms2.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(463).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(464).Value = CType(Original_Bathrooms2.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(463).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(464).Value = Global.System.DBNull.Value
            End If
            If (Original_Bathrooms3.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(465).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(466).Value = CType(Original_Bathrooms3.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(465).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(466).Value = Global.System.DBNull.Value
            End If
            If (Original_YardFront.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(467).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(468).Value = CType(Original_YardFront.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(467).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(468).Value = Global.System.DBNull.Value
            End If
            If (Original_YardBack.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(469).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(470).Value = CType(Original_YardBack.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(469).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(470).Value = Global.System.DBNull.Value
            End If
            If (Original_YardFenced.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(471).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(472).Value = CType(Original_YardFenced.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(471).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(472).Value = Global.System.DBNull.Value
            End If
            If (Original_Parking1.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(473).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(474).Value = CType(Original_Parking1.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(473).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(474).Value = Global.System.DBNull.Value
            End If
            If (Original_Parking2.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(475).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(476).Value = CType(Original_Parking2.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(475).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(476).Value = Global.System.DBNull.Value
            End If
            If (Original_Parking3.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(477).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(478).Value = CType(Original_Parking3.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(477).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(478).Value = Global.System.DBNull.Value
            End If
            If (Original_ParkingTypeGarage.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(479).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(480).Value = CType(Original_ParkingTypeGarage.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(479).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(480).Value = Global.System.DBNull.Value
            End If
            If (Original_ParkingTypeCarport.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(481).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(482).Value = CType(Original_ParkingTypeCarport.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(481).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(482).Value = Global.System.DBNull.Value
            End If
            If (Original_PoolPrivate.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(483).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(484).Value = CType(Original_PoolPrivate.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(483).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(484).Value = Global.System.DBNull.Value
            End If
            If (Original_PoolCommunity.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(485).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(486).Value = CType(Original_PoolCommunity.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(485).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(486).Value = Global.System.DBNull.Value
            End If
            If (Original_SpaPrivate.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(487).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(488).Value = CType(Original_SpaPrivate.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(487).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(488).Value = Global.System.DBNull.Value
            End If
            If (Original_SpaCommunity.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(489).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(490).Value = CType(Original_SpaCommunity.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(489).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(490).Value = Global.System.DBNull.Value
            End If
            If (Original_Gym.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(491).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(492).Value = CType(Original_Gym.Value, Boolean)
            Else
                Me.Adapter.UpdateCommand.Parameters(491).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(492).Value = Global.System.DBNull.Value
            End If
            If (Original_CurrentAddressMoveInDate.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(493).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(494).Value = CType(Original_CurrentAddressMoveInDate.Value, Date)
            Else
                Me.Adapter.UpdateCommand.Parameters(493).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(494).Value = Global.System.DBNull.Value
            End If
            If (Original_PriorAddressMoveInDate.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(495).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(496).Value = CType(Original_PriorAddressMoveInDate.Value, Date)
            Else
                Me.Adapter.UpdateCommand.Parameters(495).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(496).Value = Global.System.DBNull.Value
            End If
            If (Original_PriorAddressMoveOutDate.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(497).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(498).Value = CType(Original_PriorAddressMoveOutDate.Value, Date)
            Else
                Me.Adapter.UpdateCommand.Parameters(497).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(498).Value = Global.System.DBNull.Value
            End If
            If (Original_CurrentEmployer1StartDate.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(499).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(500).Value = CType(Original_CurrentEmployer1StartDate.Value, Date)
            Else
                Me.Adapter.UpdateCommand.Parameters(499).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(500).Value = Global.System.DBNull.Value
            End If
            If (Original_CurrentEmployer2StartDate.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(501).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(502).Value = CType(Original_CurrentEmployer2StartDate.Value, Date)
            Else
                Me.Adapter.UpdateCommand.Parameters(501).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(502).Value = Global.System.DBNull.Value
            End If
            If (Original_PriorEmployerStartDate.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(503).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(504).Value = CType(Original_PriorEmployerStartDate.Value, Date)
            Else
                Me.Adapter.UpdateCommand.Parameters(503).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(504).Value = Global.System.DBNull.Value
            End If
            If (Original_PriorEmployerEndDate.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(505).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(506).Value = CType(Original_PriorEmployerEndDate.Value, Date)
            Else
                Me.Adapter.UpdateCommand.Parameters(505).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(506).Value = Global.System.DBNull.Value
            End If
            Me.Adapter.UpdateCommand.Parameters(507).Value = CType(ApplicantID, Integer)
            Dim previousConnectionState As Global.System.Data.ConnectionState = Me.Adapter.UpdateCommand.Connection.State
            If ((Me.Adapter.UpdateCommand.Connection.State And Global.System.Data.ConnectionState.Open)  _
                        <> Global.System.Data.ConnectionState.Open) Then
                Me.Adapter.UpdateCommand.Connection.Open
            End If
            Try 
                Dim returnValue As Integer = Me.Adapter.UpdateCommand.ExecuteNonQuery
                Return returnValue
            Finally
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                    Me.Adapter.UpdateCommand.Connection.Close
                End If
            End Try
        End Function
        
    End Class
    
End Namespace
