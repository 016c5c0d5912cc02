Option Strict Off
Option Explicit On

Namespace Caliber_DevDataSetTableAdapters
    
    Partial Public Class ApplicantsTableAdapter
        Inherits Global.System.ComponentModel.Component
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Delete, true)>  _
        Public Overloads Overridable Function Delete( _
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
            Me.Adapter.DeleteCommand.Parameters(0).Value = CType(Original_ApplicantID,Integer)
            If (Original_Title1 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(1).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(2).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(1).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(2).Value = CType(Original_Title1,String)
            End If
            If (Original_FirstName1 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(3).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(4).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(3).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(4).Value = CType(Original_FirstName1,String)
            End If
            If (Original_MiddleInitial1 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(5).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(6).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(5).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(6).Value = CType(Original_MiddleInitial1,String)
            End If
            If (Original_LastName1 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(7).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(8).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(7).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(8).Value = CType(Original_LastName1,String)
            End If
            If (Original_Suffix1 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(9).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(10).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(9).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(10).Value = CType(Original_Suffix1,String)
            End If
            If (Original_Title2 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(11).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(12).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(11).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(12).Value = CType(Original_Title2,String)
            End If
            If (Original_FirstName2 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(13).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(14).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(13).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(14).Value = CType(Original_FirstName2,String)
            End If
            If (Original_MiddleInitial2 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(15).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(16).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(15).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(16).Value = CType(Original_MiddleInitial2,String)
            End If
            If (Original_LastName2 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(17).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(18).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(17).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(18).Value = CType(Original_LastName2,String)
            End If
            If (Original_Suffix2 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(19).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(20).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(19).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(20).Value = CType(Original_Suffix2,String)
            End If
            If (Original_Entity Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(21).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(22).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(21).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(22).Value = CType(Original_Entity,String)
            End If
            If (Original_DisplayName Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(23).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(24).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(23).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(24).Value = CType(Original_DisplayName,String)
            End If
            If (Original_UnitNumber Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(25).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(26).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(25).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(26).Value = CType(Original_UnitNumber,String)
            End If
            If (Original_Address1 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(27).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(28).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(27).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(28).Value = CType(Original_Address1,String)
            End If
            If (Original_Address2 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(29).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(30).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(29).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(30).Value = CType(Original_Address2,String)
            End If
            If (Original_City Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(31).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(32).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(31).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(32).Value = CType(Original_City,String)
            End If
            If (Original_State Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(33).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(34).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(33).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(34).Value = CType(Original_State,String)
            End If
            If (Original_ZipCode Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(35).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(36).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(35).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(36).Value = CType(Original_ZipCode,String)
            End If
            If (Original_Country Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(37).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(38).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(37).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(38).Value = CType(Original_Country,String)
            End If
            If (Original_HomePhone Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(39).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(40).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(39).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(40).Value = CType(Original_HomePhone,String)
            End If
            If (Original_WorkPhone Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(41).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(42).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(41).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(42).Value = CType(Original_WorkPhone,String)
            End If
            If (Original_DOB1.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(43).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(44).Value = CType(Original_DOB1.Value,Date)
            Else
                Me.Adapter.DeleteCommand.Parameters(43).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(44).Value = Global.System.DBNull.Value
            End If
            If (Original_DOB2.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(45).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(46).Value = CType(Original_DOB2.Value,Date)
            Else
                Me.Adapter.DeleteCommand.Parameters(45).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(46).Value = Global.System.DBNull.Value
            End If
            If (Original_DOB1Set.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(47).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(48).Value = CType(Original_DOB1Set.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(47).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(48).Value = Global.System.DBNull.Value
            End If
            If (Original_DOB2Set.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(49).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(50).Value = CType(Original_DOB2Set.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(49).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(50).Value = Global.System.DBNull.Value
            End If
            If (Original_Height1 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(51).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(52).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(51).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(52).Value = CType(Original_Height1,String)
            End If
            If (Original_Height2 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(53).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(54).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(53).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(54).Value = CType(Original_Height2,String)
            End If
            If (Original_Weight1 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(55).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(56).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(55).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(56).Value = CType(Original_Weight1,String)
            End If
            If (Original_Weight2 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(57).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(58).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(57).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(58).Value = CType(Original_Weight2,String)
            End If
            If (Original_Sex1 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(59).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(60).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(59).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(60).Value = CType(Original_Sex1,String)
            End If
            If (Original_Sex2 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(61).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(62).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(61).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(62).Value = CType(Original_Sex2,String)
            End If
            If (Original_EyeColor1 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(63).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(64).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(63).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(64).Value = CType(Original_EyeColor1,String)
            End If
            If (Original_EyeColor2 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(65).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(66).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(65).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(66).Value = CType(Original_EyeColor2,String)
            End If
            If (Original_Hair1 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(67).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(68).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(67).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(68).Value = CType(Original_Hair1,String)
            End If
            If (Original_Hair2 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(69).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(70).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(69).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(70).Value = CType(Original_Hair2,String)
            End If
            If (Original_MaritalStatus.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(71).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(72).Value = CType(Original_MaritalStatus.Value,Integer)
            Else
                Me.Adapter.DeleteCommand.Parameters(71).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(72).Value = Global.System.DBNull.Value
            End If
            If (Original_USCitizen1.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(73).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(74).Value = CType(Original_USCitizen1.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(73).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(74).Value = Global.System.DBNull.Value
            End If
            If (Original_USCitizen2.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(75).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(76).Value = CType(Original_USCitizen2.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(75).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(76).Value = Global.System.DBNull.Value
            End If
            If (Original_Smoker.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(77).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(78).Value = CType(Original_Smoker.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(77).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(78).Value = Global.System.DBNull.Value
            End If
            If (Original_Animals.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(79).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(80).Value = CType(Original_Animals.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(79).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(80).Value = Global.System.DBNull.Value
            End If
            If (Original_CurrentRent.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(81).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(82).Value = CType(Original_CurrentRent.Value,Decimal)
            Else
                Me.Adapter.DeleteCommand.Parameters(81).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(82).Value = Global.System.DBNull.Value
            End If
            If (Original_CurrentOwnerManagerPhone Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(83).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(84).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(83).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(84).Value = CType(Original_CurrentOwnerManagerPhone,String)
            End If
            If (Original_PriorUnitNumber Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(85).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(86).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(85).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(86).Value = CType(Original_PriorUnitNumber,String)
            End If
            If (Original_PriorAddress1 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(87).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(88).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(87).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(88).Value = CType(Original_PriorAddress1,String)
            End If
            If (Original_PriorAddress2 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(89).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(90).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(89).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(90).Value = CType(Original_PriorAddress2,String)
            End If
            If (Original_PriorCity Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(91).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(92).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(91).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(92).Value = CType(Original_PriorCity,String)
            End If
            If (Original_PriorState Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(93).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(94).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(93).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(94).Value = CType(Original_PriorState,String)
            End If
            If (Original_PriorZipCode Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(95).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(96).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(95).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(96).Value = CType(Original_PriorZipCode,String)
            End If
            If (Original_PriorCountry Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(97).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(98).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(97).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(98).Value = CType(Original_PriorCountry,String)
            End If
            If (Original_PriorRent.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(99).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(100).Value = CType(Original_PriorRent.Value,Decimal)
            Else
                Me.Adapter.DeleteCommand.Parameters(99).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(100).Value = Global.System.DBNull.Value
            End If
            If (Original_PriorOwnerManagerPhone Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(101).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(102).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(101).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(102).Value = CType(Original_PriorOwnerManagerPhone,String)
            End If
            If (Original_CurrentEmployer1 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(103).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(104).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(103).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(104).Value = CType(Original_CurrentEmployer1,String)
            End If
            If (Original_CurrentEmployer1Address1 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(105).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(106).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(105).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(106).Value = CType(Original_CurrentEmployer1Address1,String)
            End If
            If (Original_CurrentEmployer1Address2 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(107).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(108).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(107).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(108).Value = CType(Original_CurrentEmployer1Address2,String)
            End If
            If (Original_CurrentEmployer1City Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(109).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(110).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(109).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(110).Value = CType(Original_CurrentEmployer1City,String)
            End If
            If (Original_CurrentEmployer1State Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(111).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(112).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(111).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(112).Value = CType(Original_CurrentEmployer1State,String)
            End If
            If (Original_CurrentEmployer1ZipCode Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(113).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(114).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(113).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(114).Value = CType(Original_CurrentEmployer1ZipCode,String)
            End If
            If (Original_CurrentEmployer1Country Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(115).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(116).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(115).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(116).Value = CType(Original_CurrentEmployer1Country,String)
            End If
            If (Original_CurrentEmployer1Phone Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(117).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(118).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(117).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(118).Value = CType(Original_CurrentEmployer1Phone,String)
            End If
            If (Original_CurrentEmployer1Position Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(119).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(120).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(119).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(120).Value = CType(Original_CurrentEmployer1Position,String)
            End If
            If (Original_CurrentEmployer1MonthlyIncome.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(121).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(122).Value = CType(Original_CurrentEmployer1MonthlyIncome.Value,Decimal)
            Else
                Me.Adapter.DeleteCommand.Parameters(121).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(122).Value = Global.System.DBNull.Value
            End If
            If (Original_CurrentEmployer1SupervisorName Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(123).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(124).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(123).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(124).Value = CType(Original_CurrentEmployer1SupervisorName,String)
            End If
            If (Original_CurrentEmployer1SupervisorPhone Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(125).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(126).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(125).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(126).Value = CType(Original_CurrentEmployer1SupervisorPhone,String)
            End If
            If (Original_CurrentEmployer2 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(127).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(128).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(127).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(128).Value = CType(Original_CurrentEmployer2,String)
            End If
            If (Original_CurrentEmployer2Address1 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(129).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(130).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(129).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(130).Value = CType(Original_CurrentEmployer2Address1,String)
            End If
            If (Original_CurrentEmployer2Address2 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(131).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(132).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(131).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(132).Value = CType(Original_CurrentEmployer2Address2,String)
            End If
            If (Original_CurrentEmployer2City Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(133).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(134).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(133).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(134).Value = CType(Original_CurrentEmployer2City,String)
            End If
            If (Original_CurrentEmployer2State Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(135).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(136).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(135).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(136).Value = CType(Original_CurrentEmployer2State,String)
            End If
            If (Original_CurrentEmployer2ZipCode Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(137).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(138).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(137).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(138).Value = CType(Original_CurrentEmployer2ZipCode,String)
            End If
            If (Original_CurrentEmployer2Country Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(139).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(140).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(139).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(140).Value = CType(Original_CurrentEmployer2Country,String)
            End If
            If (Original_CurrentEmployer2Phone Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(141).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(142).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(141).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(142).Value = CType(Original_CurrentEmployer2Phone,String)
            End If
            If (Original_CurrentEmployer2Position Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(143).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(144).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(143).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(144).Value = CType(Original_CurrentEmployer2Position,String)
            End If
            If (Original_CurrentEmployer2MonthlyIncome.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(145).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(146).Value = CType(Original_CurrentEmployer2MonthlyIncome.Value,Decimal)
            Else
                Me.Adapter.DeleteCommand.Parameters(145).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(146).Value = Global.System.DBNull.Value
            End If
            If (Original_CurrentEmployer2SupervisorName Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(147).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(148).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(147).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(148).Value = CType(Original_CurrentEmployer2SupervisorName,String)
            End If
            If (Original_CurrentEmployer2SupervisorPhone Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(149).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(150).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(149).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(150).Value = CType(Original_CurrentEmployer2SupervisorPhone,String)
            End If
            If (Original_PriorEmployer Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(151).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(152).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(151).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(152).Value = CType(Original_PriorEmployer,String)
            End If
            If (Original_PriorEmployerAddress1 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(153).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(154).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(153).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(154).Value = CType(Original_PriorEmployerAddress1,String)
            End If
            If (Original_PriorEmployerAddress2 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(155).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(156).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(155).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(156).Value = CType(Original_PriorEmployerAddress2,String)
            End If
            If (Original_PriorEmployerCity Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(157).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(158).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(157).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(158).Value = CType(Original_PriorEmployerCity,String)
            End If
            If (Original_PriorEmployerState Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(159).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(160).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(159).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(160).Value = CType(Original_PriorEmployerState,String)
            End If
            If (Original_PriorEmployerZipCode Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(161).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(162).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(161).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(162).Value = CType(Original_PriorEmployerZipCode,String)
            End If
            If (Original_PriorEmployerCountry Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(163).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(164).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(163).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(164).Value = CType(Original_PriorEmployerCountry,String)
            End If
            If (Original_PriorEmployerPhone Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(165).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(166).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(165).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(166).Value = CType(Original_PriorEmployerPhone,String)
            End If
            If (Original_PriorEmployerPosition Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(167).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(168).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(167).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(168).Value = CType(Original_PriorEmployerPosition,String)
            End If
            If (Original_PriorEmployerMonthlyIncome.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(169).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(170).Value = CType(Original_PriorEmployerMonthlyIncome.Value,Decimal)
            Else
                Me.Adapter.DeleteCommand.Parameters(169).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(170).Value = Global.System.DBNull.Value
            End If
            If (Original_PriorEmployerSupervisorName Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(171).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(172).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(171).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(172).Value = CType(Original_PriorEmployerSupervisorName,String)
            End If
            If (Original_PriorEmployerSupervisorPhone Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(173).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(174).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(173).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(174).Value = CType(Original_PriorEmployerSupervisorPhone,String)
            End If
            If (Original_BankName Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(175).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(176).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(175).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(176).Value = CType(Original_BankName,String)
            End If
            If (Original_BankCity Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(177).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(178).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(177).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(178).Value = CType(Original_BankCity,String)
            End If
            If (Original_BankState Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(179).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(180).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(179).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(180).Value = CType(Original_BankState,String)
            End If
            If (Original_BankZipCode Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(181).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(182).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(181).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(182).Value = CType(Original_BankZipCode,String)
            End If
            If (Original_Evicted.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(183).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(184).Value = CType(Original_Evicted.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(183).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(184).Value = Global.System.DBNull.Value
            End If
            If (Original_EarlyTermination.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(185).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(186).Value = CType(Original_EarlyTermination.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(185).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(186).Value = Global.System.DBNull.Value
            End If
            If (Original_Bankruptcy.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(187).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(188).Value = CType(Original_Bankruptcy.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(187).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(188).Value = Global.System.DBNull.Value
            End If
            If (Original_SuedForRent.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(189).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(190).Value = CType(Original_SuedForRent.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(189).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(190).Value = Global.System.DBNull.Value
            End If
            If (Original_SuedForDamage.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(191).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(192).Value = CType(Original_SuedForDamage.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(191).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(192).Value = Global.System.DBNull.Value
            End If
            If (Original_FelonyConviction.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(193).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(194).Value = CType(Original_FelonyConviction.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(193).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(194).Value = Global.System.DBNull.Value
            End If
            If (Original_FelonyPending.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(195).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(196).Value = CType(Original_FelonyPending.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(195).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(196).Value = Global.System.DBNull.Value
            End If
            If (Original_Referred.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(197).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(198).Value = CType(Original_Referred.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(197).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(198).Value = Global.System.DBNull.Value
            End If
            If (Original_LocatorAgentCompanyName Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(199).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(200).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(199).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(200).Value = CType(Original_LocatorAgentCompanyName,String)
            End If
            If (Original_LocatorAgentName Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(201).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(202).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(201).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(202).Value = CType(Original_LocatorAgentName,String)
            End If
            If (Original_SelfReferred.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(203).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(204).Value = CType(Original_SelfReferred.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(203).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(204).Value = Global.System.DBNull.Value
            End If
            If (Original_SelfReferredSourceType.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(205).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(206).Value = CType(Original_SelfReferredSourceType.Value,Integer)
            Else
                Me.Adapter.DeleteCommand.Parameters(205).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(206).Value = Global.System.DBNull.Value
            End If
            If (Original_EmergencyContactName Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(207).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(208).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(207).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(208).Value = CType(Original_EmergencyContactName,String)
            End If
            If (Original_EmergencyContactAddress Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(209).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(210).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(209).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(210).Value = CType(Original_EmergencyContactAddress,String)
            End If
            If (Original_EmergencyContactCity Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(211).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(212).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(211).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(212).Value = CType(Original_EmergencyContactCity,String)
            End If
            If (Original_EmergencyContactState Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(213).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(214).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(213).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(214).Value = CType(Original_EmergencyContactState,String)
            End If
            If (Original_EmergencyContactZipCode Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(215).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(216).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(215).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(216).Value = CType(Original_EmergencyContactZipCode,String)
            End If
            If (Original_EmergencyContactWorkPhone Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(217).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(218).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(217).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(218).Value = CType(Original_EmergencyContactWorkPhone,String)
            End If
            If (Original_EmergencyContactHomePhone Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(219).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(220).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(219).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(220).Value = CType(Original_EmergencyContactHomePhone,String)
            End If
            If (Original_EmergencyContactCellPhone Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(221).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(222).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(221).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(222).Value = CType(Original_EmergencyContactCellPhone,String)
            End If
            If (Original_EmergencyContactRelationship Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(223).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(224).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(223).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(224).Value = CType(Original_EmergencyContactRelationship,String)
            End If
            If (Original_EntryAffidavitPerson.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(225).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(226).Value = CType(Original_EntryAffidavitPerson.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(225).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(226).Value = Global.System.DBNull.Value
            End If
            If (Original_IsDeleted.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(227).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(228).Value = CType(Original_IsDeleted.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(227).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(228).Value = Global.System.DBNull.Value
            End If
            If (Original_DateCreated.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(229).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(230).Value = CType(Original_DateCreated.Value,Date)
            Else
                Me.Adapter.DeleteCommand.Parameters(229).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(230).Value = Global.System.DBNull.Value
            End If
            If (Original_CreatedBy.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(231).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(232).Value = CType(Original_CreatedBy.Value,Integer)
            Else
                Me.Adapter.DeleteCommand.Parameters(231).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(232).Value = Global.System.DBNull.Value
            End If
            If (Original_LastModified.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(233).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(234).Value = CType(Original_LastModified.Value,Date)
            Else
                Me.Adapter.DeleteCommand.Parameters(233).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(234).Value = Global.System.DBNull.Value
            End If
            If (Original_ModifiedBy.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(235).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(236).Value = CType(Original_ModifiedBy.Value,Integer)
            Else
                Me.Adapter.DeleteCommand.Parameters(235).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(236).Value = Global.System.DBNull.Value
            End If
            If (Original_CellPhone1 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(237).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(238).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(237).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(238).Value = CType(Original_CellPhone1,String)
            End If
            If (Original_CellPhone2 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(239).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(240).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(239).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(240).Value = CType(Original_CellPhone2,String)
            End If
            If (Original_IDNumber1 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(241).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(242).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(241).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(242).Value = CType(Original_IDNumber1,String)
            End If
            If (Original_IDNumber2 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(243).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(244).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(243).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(244).Value = CType(Original_IDNumber2,String)
            End If
            If (Original_IDSource1 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(245).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(246).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(245).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(246).Value = CType(Original_IDSource1,String)
            End If
            If (Original_IDSource2 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(247).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(248).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(247).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(248).Value = CType(Original_IDSource2,String)
            End If
            If (Original_EntryAffidavitSpouse.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(249).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(250).Value = CType(Original_EntryAffidavitSpouse.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(249).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(250).Value = Global.System.DBNull.Value
            End If
            If (Original_EntryAffidavitParent.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(251).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(252).Value = CType(Original_EntryAffidavitParent.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(251).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(252).Value = Global.System.DBNull.Value
            End If
            If (Original_EntryAffidavitChild.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(253).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(254).Value = CType(Original_EntryAffidavitChild.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(253).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(254).Value = Global.System.DBNull.Value
            End If
            If (Original_SingleFamily.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(255).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(256).Value = CType(Original_SingleFamily.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(255).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(256).Value = Global.System.DBNull.Value
            End If
            If (Original_Townhome.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(257).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(258).Value = CType(Original_Townhome.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(257).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(258).Value = Global.System.DBNull.Value
            End If
            If (Original_Duplex.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(259).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(260).Value = CType(Original_Duplex.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(259).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(260).Value = Global.System.DBNull.Value
            End If
            If (Original_Apartment.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(261).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(262).Value = CType(Original_Apartment.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(261).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(262).Value = Global.System.DBNull.Value
            End If
            If (Original_Condo.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(263).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(264).Value = CType(Original_Condo.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(263).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(264).Value = Global.System.DBNull.Value
            End If
            If (Original_Transient.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(265).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(266).Value = CType(Original_Transient.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(265).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(266).Value = Global.System.DBNull.Value
            End If
            If (Original_Studio.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(267).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(268).Value = CType(Original_Studio.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(267).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(268).Value = Global.System.DBNull.Value
            End If
            If (Original_Bedrooms1.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(269).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(270).Value = CType(Original_Bedrooms1.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(269).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(270).Value = Global.System.DBNull.Value
            End If
            If (Original_Bedrooms2.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(271).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(272).Value = CType(Original_Bedrooms2.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(271).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(272).Value = Global.System.DBNull.Value
            End If
            If (Original_Bedrooms3.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(273).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(274).Value = CType(Original_Bedrooms3.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(273).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(274).Value = Global.System.DBNull.Value
            End If
            If (Original_Bedrooms4.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(275).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(276).Value = CType(Original_Bedrooms4.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(275).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(276).Value = Global.System.DBNull.Value
            End If
            If (Original_Bathrooms1.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(277).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(278).Value = CType(Original_Bathrooms1.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(277).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(278).Value = Global.System.DBNull.Value
            End If
            If (Original_Bathrooms1andHalf.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(279).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(280).Value = CType(Original_Bathrooms1andHalf.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(279).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(280).Value = Global.System.DBNull.Value
            End If
            If (Original_Bathrooms2.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(281).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(282).Value = CType(Original_Bathrooms2.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(281).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(282).Value = Global.System.DBNull.Value
            End If
            If (Original_Bathrooms3.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(283).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(284).Value = CType(Original_Bathrooms3.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(283).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(284).Value = Global.System.DBNull.Value
            End If
            If (Original_YardFront.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(285).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(286).Value = CType(Original_YardFront.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(285).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(286).Value = Global.System.DBNull.Value
            End If
            If (Original_YardBack.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(287).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(288).Value = CType(Original_YardBack.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(287).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(288).Value = Global.System.DBNull.Value
            End If
            If (Original_YardFenced.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(289).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(290).Value = CType(Original_YardFenced.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(289).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(290).Value = Global.System.DBNull.Value
            End If
            If (Original_Parking1.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(291).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(292).Value = CType(Original_Parking1.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(291).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(292).Value = Global.System.DBNull.Value
            End If
            If (Original_Parking2.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(293).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(294).Value = CType(Original_Parking2.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(293).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(294).Value = Global.System.DBNull.Value
            End If
            If (Original_Parking3.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(295).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(296).Value = CType(Original_Parking3.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(295).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(296).Value = Global.System.DBNull.Value
            End If
            If (Original_ParkingTypeGarage.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(297).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(298).Value = CType(Original_ParkingTypeGarage.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(297).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(298).Value = Global.System.DBNull.Value
            End If
            If (Original_ParkingTypeCarport.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(299).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(300).Value = CType(Original_ParkingTypeCarport.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(299).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(300).Value = Global.System.DBNull.Value
            End If
            If (Original_PoolPrivate.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(301).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(302).Value = CType(Original_PoolPrivate.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(301).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(302).Value = Global.System.DBNull.Value
            End If
            If (Original_PoolCommunity.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(303).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(304).Value = CType(Original_PoolCommunity.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(303).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(304).Value = Global.System.DBNull.Value
            End If
            If (Original_SpaPrivate.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(305).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(306).Value = CType(Original_SpaPrivate.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(305).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(306).Value = Global.System.DBNull.Value
            End If
            If (Original_SpaCommunity.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(307).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(308).Value = CType(Original_SpaCommunity.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(307).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(308).Value = Global.System.DBNull.Value
            End If
            If (Original_Gym.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(309).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(310).Value = CType(Original_Gym.Value,Boolean)
            Else
                Me.Adapter.DeleteCommand.Parameters(309).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(310).Value = Global.System.DBNull.Value
            End If
            If (Original_CurrentAddressMoveInDate.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(311).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(312).Value = CType(Original_CurrentAddressMoveInDate.Value,Date)
            Else
                Me.Adapter.DeleteCommand.Parameters(311).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(312).Value = Global.System.DBNull.Value
            End If
            If (Original_PriorAddressMoveInDate.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(313).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(314).Value = CType(Original_PriorAddressMoveInDate.Value,Date)
            Else
                Me.Adapter.DeleteCommand.Parameters(313).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(314).Value = Global.System.DBNull.Value
            End If
            If (Original_PriorAddressMoveOutDate.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(315).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(316).Value = CType(Original_PriorAddressMoveOutDate.Value,Date)
            Else
                Me.Adapter.DeleteCommand.Parameters(315).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(316).Value = Global.System.DBNull.Value
            End If
            If (Original_CurrentEmployer1StartDate.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(317).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(318).Value = CType(Original_CurrentEmployer1StartDate.Value,Date)
            Else
                Me.Adapter.DeleteCommand.Parameters(317).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(318).Value = Global.System.DBNull.Value
            End If
            If (Original_CurrentEmployer2StartDate.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(319).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(320).Value = CType(Original_CurrentEmployer2StartDate.Value,Date)
            Else
                Me.Adapter.DeleteCommand.Parameters(319).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(320).Value = Global.System.DBNull.Value
            End If
            If (Original_PriorEmployerStartDate.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(321).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(322).Value = CType(Original_PriorEmployerStartDate.Value,Date)
            Else
                Me.Adapter.DeleteCommand.Parameters(321).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(322).Value = Global.System.DBNull.Value
            End If
            If (Original_PriorEmployerEndDate.HasValue = true) Then
                Me.Adapter.DeleteCommand.Parameters(323).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(324).Value = CType(Original_PriorEmployerEndDate.Value,Date)
            Else
                Me.Adapter.DeleteCommand.Parameters(323).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(324).Value = Global.System.DBNull.Value
            End If
            Dim previousConnectionState As Global.System.Data.ConnectionState = Me.Adapter.DeleteCommand.Connection.State
            If ((Me.Adapter.DeleteCommand.Connection.State And Global.System.Data.ConnectionState.Open)  _
                        <> Global.System.Data.ConnectionState.Open) Then
                Me.Adapter.DeleteCommand.Connection.Open
            End If
            Try 
                Dim returnValue As Integer = Me.Adapter.DeleteCommand.ExecuteNonQuery
                Return returnValue
            Finally
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                    Me.Adapter.DeleteCommand.Connection.Close
                End If
            End Try
        End Function
        
    End Class
    
End Namespace
