Partial Public Class Caliber_DevDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class ApplicantsDataTable
        Inherits Global.System.Data.TypedTableBase(Of ApplicantsRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Private Sub InitClass()
            Me.columnApplicantID = New Global.System.Data.DataColumn("ApplicantID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnApplicantID)
            Me.columnTitle1 = New Global.System.Data.DataColumn("Title1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTitle1)
            Me.columnFirstName1 = New Global.System.Data.DataColumn("FirstName1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFirstName1)
            Me.columnMiddleInitial1 = New Global.System.Data.DataColumn("MiddleInitial1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMiddleInitial1)
            Me.columnLastName1 = New Global.System.Data.DataColumn("LastName1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLastName1)
            Me.columnSuffix1 = New Global.System.Data.DataColumn("Suffix1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSuffix1)
            Me.columnTitle2 = New Global.System.Data.DataColumn("Title2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTitle2)
            Me.columnFirstName2 = New Global.System.Data.DataColumn("FirstName2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFirstName2)
            Me.columnMiddleInitial2 = New Global.System.Data.DataColumn("MiddleInitial2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMiddleInitial2)
            Me.columnLastName2 = New Global.System.Data.DataColumn("LastName2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLastName2)
            Me.columnSuffix2 = New Global.System.Data.DataColumn("Suffix2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSuffix2)
            Me.columnEntity = New Global.System.Data.DataColumn("Entity", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEntity)
            Me.columnDisplayName = New Global.System.Data.DataColumn("DisplayName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDisplayName)
            Me.columnUnitNumber = New Global.System.Data.DataColumn("UnitNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUnitNumber)
            Me.columnAddress1 = New Global.System.Data.DataColumn("Address1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAddress1)
            Me.columnAddress2 = New Global.System.Data.DataColumn("Address2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAddress2)
            Me.columnCity = New Global.System.Data.DataColumn("City", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCity)
            Me.columnState = New Global.System.Data.DataColumn("State", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnState)
            Me.columnZipCode = New Global.System.Data.DataColumn("ZipCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnZipCode)
            Me.columnCountry = New Global.System.Data.DataColumn("Country", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCountry)
            Me.columnHomePhone = New Global.System.Data.DataColumn("HomePhone", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHomePhone)
            Me.columnWorkPhone = New Global.System.Data.DataColumn("WorkPhone", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWorkPhone)
            Me.columnEmail1 = New Global.System.Data.DataColumn("Email1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmail1)
            Me.columnEmail2 = New Global.System.Data.DataColumn("Email2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmail2)
            Me.columnDOB1 = New Global.System.Data.DataColumn("DOB1", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDOB1)
            Me.columnDOB2 = New Global.System.Data.DataColumn("DOB2", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDOB2)
            Me.columnDOB1Set = New Global.System.Data.DataColumn("DOB1Set", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDOB1Set)
            Me.columnDOB2Set = New Global.System.Data.DataColumn("DOB2Set", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDOB2Set)
            Me.columnSSN1 = New Global.System.Data.DataColumn("SSN1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSSN1)
            Me.columnSSN2 = New Global.System.Data.DataColumn("SSN2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSSN2)
            Me.columnAddressOnLicense = New Global.System.Data.DataColumn("AddressOnLicense", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAddressOnLicense)
            Me.columnFormerLastNames1 = New Global.System.Data.DataColumn("FormerLastNames1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFormerLastNames1)
            Me.columnFormerLastNames2 = New Global.System.Data.DataColumn("FormerLastNames2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFormerLastNames2)
            Me.columnHeight1 = New Global.System.Data.DataColumn("Height1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHeight1)
            Me.columnHeight2 = New Global.System.Data.DataColumn("Height2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHeight2)
            Me.columnWeight1 = New Global.System.Data.DataColumn("Weight1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWeight1)
            Me.columnWeight2 = New Global.System.Data.DataColumn("Weight2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWeight2)
            Me.columnSex1 = New Global.System.Data.DataColumn("Sex1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSex1)
            Me.columnSex2 = New Global.System.Data.DataColumn("Sex2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSex2)
            Me.columnEyeColor1 = New Global.System.Data.DataColumn("EyeColor1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEyeColor1)
            Me.columnEyeColor2 = New Global.System.Data.DataColumn("EyeColor2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEyeColor2)
            Me.columnHair1 = New Global.System.Data.DataColumn("Hair1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHair1)
            Me.columnHair2 = New Global.System.Data.DataColumn("Hair2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHair2)
            Me.columnMaritalStatus = New Global.System.Data.DataColumn("MaritalStatus", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMaritalStatus)
            Me.columnUSCitizen1 = New Global.System.Data.DataColumn("USCitizen1", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUSCitizen1)
            Me.columnUSCitizen2 = New Global.System.Data.DataColumn("USCitizen2", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUSCitizen2)
            Me.columnSmoker = New Global.System.Data.DataColumn("Smoker", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSmoker)
            Me.columnAnimals = New Global.System.Data.DataColumn("Animals", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAnimals)
            Me.columnAnimalInfo = New Global.System.Data.DataColumn("AnimalInfo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAnimalInfo)
            Me.columnCurrentRent = New Global.System.Data.DataColumn("CurrentRent", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrentRent)
            Me.columnCurrentApartmentName = New Global.System.Data.DataColumn("CurrentApartmentName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrentApartmentName)
            Me.columnCurrentOwnerManagerName = New Global.System.Data.DataColumn("CurrentOwnerManagerName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrentOwnerManagerName)
            Me.columnCurrentOwnerManagerPhone = New Global.System.Data.DataColumn("CurrentOwnerManagerPhone", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrentOwnerManagerPhone)
            Me.columnCurrentReasonForLeaving = New Global.System.Data.DataColumn("CurrentReasonForLeaving", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrentReasonForLeaving)
            Me.columnPriorUnitNumber = New Global.System.Data.DataColumn("PriorUnitNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPriorUnitNumber)
            Me.columnPriorAddress1 = New Global.System.Data.DataColumn("PriorAddress1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPriorAddress1)
            Me.columnPriorAddress2 = New Global.System.Data.DataColumn("PriorAddress2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPriorAddress2)
            Me.columnPriorCity = New Global.System.Data.DataColumn("PriorCity", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPriorCity)
            Me.columnPriorState = New Global.System.Data.DataColumn("PriorState", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPriorState)
            Me.columnPriorZipCode = New Global.System.Data.DataColumn("PriorZipCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPriorZipCode)
            Me.columnPriorCountry = New Global.System.Data.DataColumn("PriorCountry", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPriorCountry)
            Me.columnPriorRent = New Global.System.Data.DataColumn("PriorRent", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPriorRent)
            Me.columnPriorApartmentName = New Global.System.Data.DataColumn("PriorApartmentName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPriorApartmentName)
            Me.columnPriorOwnerManagerName = New Global.System.Data.DataColumn("PriorOwnerManagerName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPriorOwnerManagerName)
            Me.columnPriorOwnerManagerPhone = New Global.System.Data.DataColumn("PriorOwnerManagerPhone", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPriorOwnerManagerPhone)
            Me.columnPriorReasonForLeaving = New Global.System.Data.DataColumn("PriorReasonForLeaving", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPriorReasonForLeaving)
            Me.columnCurrentEmployer1 = New Global.System.Data.DataColumn("CurrentEmployer1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrentEmployer1)
            Me.columnCurrentEmployer1Address1 = New Global.System.Data.DataColumn("CurrentEmployer1Address1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrentEmployer1Address1)
            Me.columnCurrentEmployer1Address2 = New Global.System.Data.DataColumn("CurrentEmployer1Address2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrentEmployer1Address2)
            Me.columnCurrentEmployer1City = New Global.System.Data.DataColumn("CurrentEmployer1City", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrentEmployer1City)
            Me.columnCurrentEmployer1State = New Global.System.Data.DataColumn("CurrentEmployer1State", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrentEmployer1State)
            Me.columnCurrentEmployer1ZipCode = New Global.System.Data.DataColumn("CurrentEmployer1ZipCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrentEmployer1ZipCode)
            Me.columnCurrentEmployer1Country = New Global.System.Data.DataColumn("CurrentEmployer1Country", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrentEmployer1Country)
            Me.columnCurrentEmployer1Phone = New Global.System.Data.DataColumn("CurrentEmployer1Phone", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrentEmployer1Phone)
            Me.columnCurrentEmployer1Position = New Global.System.Data.DataColumn("CurrentEmployer1Position", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrentEmployer1Position)
            Me.columnCurrentEmployer1MonthlyIncome = New Global.System.Data.DataColumn("CurrentEmployer1MonthlyIncome", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrentEmployer1MonthlyIncome)
            Me.columnCurrentEmployer1SupervisorName = New Global.System.Data.DataColumn("CurrentEmployer1SupervisorName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrentEmployer1SupervisorName)
            Me.columnCurrentEmployer1SupervisorPhone = New Global.System.Data.DataColumn("CurrentEmployer1SupervisorPhone", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrentEmployer1SupervisorPhone)
            Me.columnCurrentEmployer2 = New Global.System.Data.DataColumn("CurrentEmployer2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrentEmployer2)
            Me.columnCurrentEmployer2Address1 = New Global.System.Data.DataColumn("CurrentEmployer2Address1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrentEmployer2Address1)
            Me.columnCurrentEmployer2Address2 = New Global.System.Data.DataColumn("CurrentEmployer2Address2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrentEmployer2Address2)
            Me.columnCurrentEmployer2City = New Global.System.Data.DataColumn("CurrentEmployer2City", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrentEmployer2City)
            Me.columnCurrentEmployer2State = New Global.System.Data.DataColumn("CurrentEmployer2State", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrentEmployer2State)
            Me.columnCurrentEmployer2ZipCode = New Global.System.Data.DataColumn("CurrentEmployer2ZipCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrentEmployer2ZipCode)
            Me.columnCurrentEmployer2Country = New Global.System.Data.DataColumn("CurrentEmployer2Country", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrentEmployer2Country)
            Me.columnCurrentEmployer2Phone = New Global.System.Data.DataColumn("CurrentEmployer2Phone", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrentEmployer2Phone)
            Me.columnCurrentEmployer2Position = New Global.System.Data.DataColumn("CurrentEmployer2Position", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrentEmployer2Position)
            Me.columnCurrentEmployer2MonthlyIncome = New Global.System.Data.DataColumn("CurrentEmployer2MonthlyIncome", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrentEmployer2MonthlyIncome)
            Me.columnCurrentEmployer2SupervisorName = New Global.System.Data.DataColumn("CurrentEmployer2SupervisorName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrentEmployer2SupervisorName)
            Me.columnCurrentEmployer2SupervisorPhone = New Global.System.Data.DataColumn("CurrentEmployer2SupervisorPhone", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrentEmployer2SupervisorPhone)
            Me.columnPriorEmployer = New Global.System.Data.DataColumn("PriorEmployer", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPriorEmployer)
            Me.columnPriorEmployerAddress1 = New Global.System.Data.DataColumn("PriorEmployerAddress1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPriorEmployerAddress1)
            Me.columnPriorEmployerAddress2 = New Global.System.Data.DataColumn("PriorEmployerAddress2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPriorEmployerAddress2)
            Me.columnPriorEmployerCity = New Global.System.Data.DataColumn("PriorEmployerCity", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPriorEmployerCity)
            Me.columnPriorEmployerState = New Global.System.Data.DataColumn("PriorEmployerState", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPriorEmployerState)
            Me.columnPriorEmployerZipCode = New Global.System.Data.DataColumn("PriorEmployerZipCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPriorEmployerZipCode)
            Me.columnPriorEmployerCountry = New Global.System.Data.DataColumn("PriorEmployerCountry", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPriorEmployerCountry)
            Me.columnPriorEmployerPhone = New Global.System.Data.DataColumn("PriorEmployerPhone", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPriorEmployerPhone)
            Me.columnPriorEmployerPosition = New Global.System.Data.DataColumn("PriorEmployerPosition", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPriorEmployerPosition)
            Me.columnPriorEmployerMonthlyIncome = New Global.System.Data.DataColumn("PriorEmployerMonthlyIncome", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPriorEmployerMonthlyIncome)
            Me.columnPriorEmployerSupervisorName = New Global.System.Data.DataColumn("PriorEmployerSupervisorName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPriorEmployerSupervisorName)
            Me.columnPriorEmployerSupervisorPhone = New Global.System.Data.DataColumn("PriorEmployerSupervisorPhone", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPriorEmployerSupervisorPhone)
            Me.columnBankName = New Global.System.Data.DataColumn("BankName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBankName)
            Me.columnBankCity = New Global.System.Data.DataColumn("BankCity", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBankCity)
            Me.columnBankState = New Global.System.Data.DataColumn("BankState", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBankState)
            Me.columnBankZipCode = New Global.System.Data.DataColumn("BankZipCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBankZipCode)
            Me.columnMajorCreditCards = New Global.System.Data.DataColumn("MajorCreditCards", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMajorCreditCards)
            Me.columnOtherIncome = New Global.System.Data.DataColumn("OtherIncome", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOtherIncome)
            Me.columnPastCreditProblems = New Global.System.Data.DataColumn("PastCreditProblems", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPastCreditProblems)
            Me.columnEvicted = New Global.System.Data.DataColumn("Evicted", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEvicted)
            Me.columnEarlyTermination = New Global.System.Data.DataColumn("EarlyTermination", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEarlyTermination)
            Me.columnBankruptcy = New Global.System.Data.DataColumn("Bankruptcy", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBankruptcy)
            Me.columnSuedForRent = New Global.System.Data.DataColumn("SuedForRent", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSuedForRent)
            Me.columnSuedForDamage = New Global.System.Data.DataColumn("SuedForDamage", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSuedForDamage)
            Me.columnFelonyConviction = New Global.System.Data.DataColumn("FelonyConviction", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFelonyConviction)
            Me.columnFelonyPending = New Global.System.Data.DataColumn("FelonyPending", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFelonyPending)
            Me.columnFelonyInfo = New Global.System.Data.DataColumn("FelonyInfo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFelonyInfo)
            Me.columnReferred = New Global.System.Data.DataColumn("Referred", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnReferred)
            Me.columnLocatorAgentCompanyName = New Global.System.Data.DataColumn("LocatorAgentCompanyName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLocatorAgentCompanyName)
            Me.columnLocatorAgentName = New Global.System.Data.DataColumn("LocatorAgentName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLocatorAgentName)
            Me.columnOtherReferredBy = New Global.System.Data.DataColumn("OtherReferredBy", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOtherReferredBy)
            Me.columnSelfReferred = New Global.System.Data.DataColumn("SelfReferred", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSelfReferred)
            Me.columnSelfReferredSourceType = New Global.System.Data.DataColumn("SelfReferredSourceType", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSelfReferredSourceType)
            Me.columnSelfReferredSourceInfo = New Global.System.Data.DataColumn("SelfReferredSourceInfo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSelfReferredSourceInfo)
            Me.columnEmergencyContactName = New Global.System.Data.DataColumn("EmergencyContactName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmergencyContactName)
            Me.columnEmergencyContactAddress = New Global.System.Data.DataColumn("EmergencyContactAddress", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmergencyContactAddress)
            Me.columnEmergencyContactCity = New Global.System.Data.DataColumn("EmergencyContactCity", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmergencyContactCity)
            Me.columnEmergencyContactState = New Global.System.Data.DataColumn("EmergencyContactState", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmergencyContactState)
            Me.columnEmergencyContactZipCode = New Global.System.Data.DataColumn("EmergencyContactZipCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmergencyContactZipCode)
            Me.columnEmergencyContactWorkPhone = New Global.System.Data.DataColumn("EmergencyContactWorkPhone", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmergencyContactWorkPhone)
            Me.columnEmergencyContactHomePhone = New Global.System.Data.DataColumn("EmergencyContactHomePhone", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmergencyContactHomePhone)
            Me.columnEmergencyContactCellPhone = New Global.System.Data.DataColumn("EmergencyContactCellPhone", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmergencyContactCellPhone)
            Me.columnEmergencyContactRelationship = New Global.System.Data.DataColumn("EmergencyContactRelationship", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmergencyContactRelationship)
            Me.columnEntryAffidavitPerson = New Global.System.Data.DataColumn("EntryAffidavitPerson", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEntryAffidavitPerson)
            Me.columnIsDeleted = New Global.System.Data.DataColumn("IsDeleted", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIsDeleted)
            Me.columnDateCreated = New Global.System.Data.DataColumn("DateCreated", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDateCreated)
            Me.columnCreatedBy = New Global.System.Data.DataColumn("CreatedBy", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCreatedBy)
            Me.columnLastModified = New Global.System.Data.DataColumn("LastModified", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLastModified)
            Me.columnModifiedBy = New Global.System.Data.DataColumn("ModifiedBy", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnModifiedBy)
            Me.columnCellPhone1 = New Global.System.Data.DataColumn("CellPhone1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCellPhone1)
            Me.columnCellPhone2 = New Global.System.Data.DataColumn("CellPhone2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCellPhone2)
            Me.columnIDNumber1 = New Global.System.Data.DataColumn("IDNumber1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDNumber1)
            Me.columnIDNumber2 = New Global.System.Data.DataColumn("IDNumber2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDNumber2)
            Me.columnIDSource1 = New Global.System.Data.DataColumn("IDSource1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDSource1)
            Me.columnIDSource2 = New Global.System.Data.DataColumn("IDSource2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDSource2)
            Me.columnEntryAffidavitSpouse = New Global.System.Data.DataColumn("EntryAffidavitSpouse", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEntryAffidavitSpouse)
            Me.columnEntryAffidavitParent = New Global.System.Data.DataColumn("EntryAffidavitParent", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEntryAffidavitParent)
            Me.columnEntryAffidavitChild = New Global.System.Data.DataColumn("EntryAffidavitChild", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEntryAffidavitChild)
            Me.columnSingleFamily = New Global.System.Data.DataColumn("SingleFamily", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSingleFamily)
            Me.columnTownhome = New Global.System.Data.DataColumn("Townhome", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTownhome)
            Me.columnDuplex = New Global.System.Data.DataColumn("Duplex", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDuplex)
            Me.columnApartment = New Global.System.Data.DataColumn("Apartment", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnApartment)
            Me.columnCondo = New Global.System.Data.DataColumn("Condo", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCondo)
            Me.columnTransient = New Global.System.Data.DataColumn("Transient", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTransient)
            Me.columnStudio = New Global.System.Data.DataColumn("Studio", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStudio)
            Me.columnBedrooms1 = New Global.System.Data.DataColumn("Bedrooms1", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBedrooms1)
            Me.columnBedrooms2 = New Global.System.Data.DataColumn("Bedrooms2", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBedrooms2)
            Me.columnBedrooms3 = New Global.System.Data.DataColumn("Bedrooms3", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBedrooms3)
            Me.columnBedrooms4 = New Global.System.Data.DataColumn("Bedrooms4", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBedrooms4)
            Me.columnBathrooms1 = New Global.System.Data.DataColumn("Bathrooms1", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBathrooms1)
            Me.columnBathrooms1andHalf = New Global.System.Data.DataColumn("Bathrooms1andHalf", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBathrooms1andHalf)
            Me.columnBathrooms2 = New Global.System.Data.DataColumn("Bathrooms2", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBathrooms2)
            Me.columnBathrooms3 = New Global.System.Data.DataColumn("Bathrooms3", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBathrooms3)
            Me.columnYardFront = New Global.System.Data.DataColumn("YardFront", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnYardFront)
            Me.columnYardBack = New Global.System.Data.DataColumn("YardBack", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnYardBack)
            Me.columnYardFenced = New Global.System.Data.DataColumn("YardFenced", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnYardFenced)
            Me.columnParking1 = New Global.System.Data.DataColumn("Parking1", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnParking1)
            Me.columnParking2 = New Global.System.Data.DataColumn("Parking2", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnParking2)
            Me.columnParking3 = New Global.System.Data.DataColumn("Parking3", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnParking3)
            Me.columnParkingTypeGarage = New Global.System.Data.DataColumn("ParkingTypeGarage", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnParkingTypeGarage)
            Me.columnParkingTypeCarport = New Global.System.Data.DataColumn("ParkingTypeCarport", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnParkingTypeCarport)
            Me.columnPoolPrivate = New Global.System.Data.DataColumn("PoolPrivate", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPoolPrivate)
            Me.columnPoolCommunity = New Global.System.Data.DataColumn("PoolCommunity", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPoolCommunity)
            Me.columnSpaPrivate = New Global.System.Data.DataColumn("SpaPrivate", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSpaPrivate)
            Me.columnSpaCommunity = New Global.System.Data.DataColumn("SpaCommunity", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSpaCommunity)
            Me.columnGym = New Global.System.Data.DataColumn("Gym", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGym)
            Me.columnCurrentAddressMoveInDate = New Global.System.Data.DataColumn("CurrentAddressMoveInDate", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrentAddressMoveInDate)
            Me.columnPriorAddressMoveInDate = New Global.System.Data.DataColumn("PriorAddressMoveInDate", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPriorAddressMoveInDate)
            Me.columnPriorAddressMoveOutDate = New Global.System.Data.DataColumn("PriorAddressMoveOutDate", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPriorAddressMoveOutDate)
            Me.columnCurrentEmployer1StartDate = New Global.System.Data.DataColumn("CurrentEmployer1StartDate", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrentEmployer1StartDate)
            Me.columnCurrentEmployer2StartDate = New Global.System.Data.DataColumn("CurrentEmployer2StartDate", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrentEmployer2StartDate)
            Me.columnPriorEmployerStartDate = New Global.System.Data.DataColumn("PriorEmployerStartDate", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPriorEmployerStartDate)
            Me.columnPriorEmployerEndDate = New Global.System.Data.DataColumn("PriorEmployerEndDate", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPriorEmployerEndDate)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnApplicantID}, true))
            Me.columnApplicantID.AutoIncrement = true
            Me.columnApplicantID.AutoIncrementSeed = -1
            Me.columnApplicantID.AutoIncrementStep = -1
            Me.columnApplicantID.AllowDBNull = false
            Me.columnApplicantID.ReadOnly = true
            Me.columnApplicantID.Unique = true
            Me.columnTitle1.MaxLength = 20
            Me.columnFirstName1.MaxLength = 50
            Me.columnMiddleInitial1.MaxLength = 10
            Me.columnLastName1.MaxLength = 50
            Me.columnSuffix1.MaxLength = 20
            Me.columnTitle2.MaxLength = 20
            Me.columnFirstName2.MaxLength = 50
            Me.columnMiddleInitial2.MaxLength = 10
            Me.columnLastName2.MaxLength = 50
            Me.columnSuffix2.MaxLength = 20
            Me.columnEntity.MaxLength = 255
            Me.columnDisplayName.MaxLength = 255
            Me.columnUnitNumber.MaxLength = 50
            Me.columnAddress1.MaxLength = 150
            Me.columnAddress2.MaxLength = 150
            Me.columnCity.MaxLength = 100
            Me.columnState.MaxLength = 50
            Me.columnZipCode.MaxLength = 20
            Me.columnCountry.MaxLength = 100
            Me.columnHomePhone.MaxLength = 50
            Me.columnWorkPhone.MaxLength = 50
            Me.columnEmail1.MaxLength = 2147483647
            Me.columnEmail2.MaxLength = 2147483647
            Me.columnSSN1.MaxLength = 2147483647
            Me.columnSSN2.MaxLength = 2147483647
            Me.columnAddressOnLicense.MaxLength = 2147483647
            Me.columnFormerLastNames1.MaxLength = 2147483647
            Me.columnFormerLastNames2.MaxLength = 2147483647
            Me.columnHeight1.MaxLength = 50
            Me.columnHeight2.MaxLength = 50
            Me.columnWeight1.MaxLength = 50
            Me.columnWeight2.MaxLength = 50
            Me.columnSex1.MaxLength = 50
            Me.columnSex2.MaxLength = 50
            Me.columnEyeColor1.MaxLength = 50
            Me.columnEyeColor2.MaxLength = 50
            Me.columnHair1.MaxLength = 50
            Me.columnHair2.MaxLength = 50
            Me.columnAnimalInfo.MaxLength = 2147483647
            Me.columnCurrentApartmentName.MaxLength = 2147483647
            Me.columnCurrentOwnerManagerName.MaxLength = 2147483647
            Me.columnCurrentOwnerManagerPhone.MaxLength = 50
            Me.columnCurrentReasonForLeaving.MaxLength = 2147483647
            Me.columnPriorUnitNumber.MaxLength = 50
            Me.columnPriorAddress1.MaxLength = 150
            Me.columnPriorAddress2.MaxLength = 150
            Me.columnPriorCity.MaxLength = 100
            Me.columnPriorState.MaxLength = 50
            Me.columnPriorZipCode.MaxLength = 20
            Me.columnPriorCountry.MaxLength = 100
            Me.columnPriorApartmentName.MaxLength = 2147483647
            Me.columnPriorOwnerManagerName.MaxLength = 2147483647
            Me.columnPriorOwnerManagerPhone.MaxLength = 50
            Me.columnPriorReasonForLeaving.MaxLength = 2147483647
            Me.columnCurrentEmployer1.MaxLength = 200
            Me.columnCurrentEmployer1Address1.MaxLength = 150
            Me.columnCurrentEmployer1Address2.MaxLength = 150
            Me.columnCurrentEmployer1City.MaxLength = 100
            Me.columnCurrentEmployer1State.MaxLength = 50
            Me.columnCurrentEmployer1ZipCode.MaxLength = 20
            Me.columnCurrentEmployer1Country.MaxLength = 100
            Me.columnCurrentEmployer1Phone.MaxLength = 50
            Me.columnCurrentEmployer1Position.MaxLength = 200
            Me.columnCurrentEmployer1SupervisorName.MaxLength = 200
            Me.columnCurrentEmployer1SupervisorPhone.MaxLength = 50
            Me.columnCurrentEmployer2.MaxLength = 200
            Me.columnCurrentEmployer2Address1.MaxLength = 150
            Me.columnCurrentEmployer2Address2.MaxLength = 150
            Me.columnCurrentEmployer2City.MaxLength = 100
            Me.columnCurrentEmployer2State.MaxLength = 50
            Me.columnCurrentEmployer2ZipCode.MaxLength = 20
            Me.columnCurrentEmployer2Country.MaxLength = 100
            Me.columnCurrentEmployer2Phone.MaxLength = 50
            Me.columnCurrentEmployer2Position.MaxLength = 200
            Me.columnCurrentEmployer2SupervisorName.MaxLength = 200
            Me.columnCurrentEmployer2SupervisorPhone.MaxLength = 50
            Me.columnPriorEmployer.MaxLength = 200
            Me.columnPriorEmployerAddress1.MaxLength = 150
            Me.columnPriorEmployerAddress2.MaxLength = 150
            Me.columnPriorEmployerCity.MaxLength = 100
            Me.columnPriorEmployerState.MaxLength = 50
            Me.columnPriorEmployerZipCode.MaxLength = 20
            Me.columnPriorEmployerCountry.MaxLength = 100
            Me.columnPriorEmployerPhone.MaxLength = 50
            Me.columnPriorEmployerPosition.MaxLength = 200
            Me.columnPriorEmployerSupervisorName.MaxLength = 200
            Me.columnPriorEmployerSupervisorPhone.MaxLength = 50
            Me.columnBankName.MaxLength = 200
            Me.columnBankCity.MaxLength = 100
            Me.columnBankState.MaxLength = 50
            Me.columnBankZipCode.MaxLength = 20
            Me.columnMajorCreditCards.MaxLength = 2147483647
            Me.columnOtherIncome.MaxLength = 2147483647
            Me.columnPastCreditProblems.MaxLength = 2147483647
            Me.columnFelonyInfo.MaxLength = 2147483647
            Me.columnLocatorAgentCompanyName.MaxLength = 200
            Me.columnLocatorAgentName.MaxLength = 200
            Me.columnOtherReferredBy.MaxLength = 2147483647
            Me.columnSelfReferredSourceInfo.MaxLength = 2147483647
            Me.columnEmergencyContactName.MaxLength = 200
            Me.columnEmergencyContactAddress.MaxLength = 150
            Me.columnEmergencyContactCity.MaxLength = 150
            Me.columnEmergencyContactState.MaxLength = 50
            Me.columnEmergencyContactZipCode.MaxLength = 20
            Me.columnEmergencyContactWorkPhone.MaxLength = 50
            Me.columnEmergencyContactHomePhone.MaxLength = 50
            Me.columnEmergencyContactCellPhone.MaxLength = 50
            Me.columnEmergencyContactRelationship.MaxLength = 50
            Me.columnCellPhone1.MaxLength = 50
            Me.columnCellPhone2.MaxLength = 50
            Me.columnIDNumber1.MaxLength = 50
            Me.columnIDNumber2.MaxLength = 50
            Me.columnIDSource1.MaxLength = 50
            Me.columnIDSource2.MaxLength = 50
        End Sub
        
    End Class
    
End Class
