' Loads the management company's settings record through a stored procedure and copies its columns
' onto a new MgmtCoSetting model, replacing database nulls with defaults. The path is a null check
' on the data class, then ExecuteSPFill into a DataSet table named "MGMT", then a check for an
' empty result, then a column-by-column copy from the first row. Any failure, whether a procedure
' error, no rows, or a bad conversion, reaches the caller as an exception, and no object is
' returned.
Imports Caliber.Base.Extensions
Imports Caliber.Base.Interfaces


Partial Public Class CommonFunctions

#Region "Mgmt Co Definition Functions"

    '=======================================================================
    '  Description: Instantiates a new Telmevia.Base.Models.MgmtCoSetting object and loads values from database
    '
    '       Inputs: ldt (CaliberData.Data) - instance of data class
    '      Returns: Telmevia.Base.Models.MgmtCoSetting containing all management company settings
    '=======================================================================
    Public Shared Function GetMgmtCoSetting(ByVal ldt As CaliberData.Data) As Telmevia.Base.Models.MgmtCoSetting

        '//Instantiate new MgmtCoSetting
        Dim oMgmtCoSetting As Telmevia.Base.Models.MgmtCoSetting = New Telmevia.Base.Models.MgmtCoSetting

        '//Ensure data class is provided (require data class in this model)
        If ldt Is Nothing Then
            ' This check sits before the Try block, so a missing data class fails at once and no
            ' database call is made.
            Throw New System.ArgumentNullException("Data class cannot be null.")
        End If

        '//Wrap in error handler
        Try

            '//Declare local variables
            Dim lsError As String = ""
            ' ExecuteSPFill fills this DataSet under the table name "MGMT", and sets lsError when
            ' it fails. The row lookups below use that same name, so the two strings must stay in
            ' step.
            Dim lds As DataSet = New DataSet

            '//Execute stored procedure to retrieve mgmt co settings
            If ldt.ExecuteSPFill("[LoadMgmtCoSettings]", "MGMT", lds, lsError) = False Then

                '//Throw exceptions to outer exception handler
                Throw New Exception(lsError)
            End If

            '//Check number of records returned and throw if no management company found
            If lds.Tables("MGMT").Rows.Count = 0 Then

                '//Throw exception
                Throw New Exception("Management company not found.")
            End If

            '//Read the returned management company record
            Dim orow As DataRow
            ' The row count was checked just above, so index 0 always exists. Any further rows are
            ' ignored.
            orow = lds.Tables("MGMT").Rows(0) 'Only one record expected

            ' This column is copied with no DBNull guard, unlike almost every other column. Its
            ' value is converted implicitly to the property's type.
            oMgmtCoSetting.MgmtCoId = orow("MgmtCoID")
            ' Guarded assignments like this leave the property at the model's own default when the
            ' column is null. That makes the inner IIf fallback unreachable. IIf also evaluates
            ' both branches, so each column is read more than once.
            If Not IsDBNull(orow("CustomerID")) Then oMgmtCoSetting.CustomerId = CInt(IIf(IsDBNull(orow("CustomerID")), 0, orow("CustomerID")))
            ' A null text column becomes String.Empty rather than Nothing, so callers can use the
            ' string without a null check.
            oMgmtCoSetting.Name = IIf(IsDBNull(orow("Name")), String.Empty, orow("Name").ToString)
            oMgmtCoSetting.Address1 = IIf(IsDBNull(orow("Address1")), String.Empty, orow("Address1").ToString)
            oMgmtCoSetting.Address2 = IIf(IsDBNull(orow("Address2")), String.Empty, orow("Address2").ToString)
            oMgmtCoSetting.City = IIf(IsDBNull(orow("City")), String.Empty, orow("City").ToString)
            oMgmtCoSetting.State = IIf(IsDBNull(orow("State")), String.Empty, orow("State").ToString)
            oMgmtCoSetting.ZipCode = IIf(IsDBNull(orow("ZipCode")), String.Empty, orow("ZipCode").ToString)
            oMgmtCoSetting.Country = IIf(IsDBNull(orow("Country")), String.Empty, orow("Country").ToString)
            ' A null flag column becomes False. IIf returns Object, which is converted implicitly
            ' to the property's type when assigned.
            oMgmtCoSetting.StatementCombineTAccts = IIf(IsDBNull(orow("StatementCombineTAccts")), False, orow("StatementCombineTAccts"))
            oMgmtCoSetting.StatementGroupSubTotal = IIf(IsDBNull(orow("StatementGroupSubTotal")), False, orow("StatementGroupSubTotal"))
            ' Integer settings are copied only when the column is non-null. Otherwise the property
            ' keeps whatever value the new model starts with.
            If Not IsDBNull(orow("StatementFrequency")) Then oMgmtCoSetting.StatementFrequency = CInt(IIf(IsDBNull(orow("StatementFrequency")), 0, orow("StatementFrequency")))
            If Not IsDBNull(orow("StatementDay")) Then oMgmtCoSetting.StatementDay = CInt(IIf(IsDBNull(orow("StatementDay")), 0, orow("StatementDay")))
            If Not IsDBNull(orow("StatementLateDay")) Then oMgmtCoSetting.StatementLateDay = CInt(IIf(IsDBNull(orow("StatementLateDay")), 0, orow("StatementLateDay")))
            ' Amounts go through CDec, so the fee keeps its decimal precision instead of passing
            ' through a floating-point type.
            If Not IsDBNull(orow("StatementLateFee")) Then oMgmtCoSetting.StatementLateFee = CDec(IIf(IsDBNull(orow("StatementLateFee")), 0, orow("StatementLateFee")))
            oMgmtCoSetting.StatementZeroBalance = IIf(IsDBNull(orow("StatementZeroBalance")), False, orow("StatementZeroBalance"))
            oMgmtCoSetting.StatementAch = IIf(IsDBNull(orow("StatementACH")), False, orow("StatementACH"))
            oMgmtCoSetting.StatementDelinquent = IIf(IsDBNull(orow("StatementDelinquent")), False, orow("StatementDelinquent"))
            oMgmtCoSetting.StatementNote = IIf(IsDBNull(orow("StatementNote")), String.Empty, orow("StatementNote").ToString)
            If Not IsDBNull(orow("AcceptedPaymentTypes")) Then oMgmtCoSetting.AcceptedPaymentTypes = CInt(IIf(IsDBNull(orow("AcceptedPaymentTypes")), 0, orow("AcceptedPaymentTypes")))
            ' The raw column value is assigned with no explicit conversion, so its type must
            ' convert implicitly to the property's type.
            If Not IsDBNull(orow("PeriodClosingType")) Then oMgmtCoSetting.PeriodClosingType = orow("PeriodClosingType")
            If Not IsDBNull(orow("AccountNumberSetting")) Then oMgmtCoSetting.AccountNumberSetting = orow("AccountNumberSetting")
            If Not IsDBNull(orow("AccountNumberMinLength")) Then oMgmtCoSetting.AccountNumberMinLength = CInt(IIf(IsDBNull(orow("AccountNumberMinLength")), 0, orow("AccountNumberMinLength")))
            oMgmtCoSetting.AccountNumberUseDelimiter = IIf(IsDBNull(orow("AccountNumberUseDelimiter")), False, orow("AccountNumberUseDelimiter"))
            oMgmtCoSetting.AccountNumberUseSuffix = IIf(IsDBNull(orow("AccountNumberUseSuffix")), False, orow("AccountNumberUseSuffix"))
            oMgmtCoSetting.MaintenanceCompany = IIf(IsDBNull(orow("MaintenanceCompany")), False, orow("MaintenanceCompany"))
            oMgmtCoSetting.DefaultSalesTaxOnLabor = IIf(IsDBNull(orow("DefaultSalesTaxOnLabor")), False, orow("DefaultSalesTaxOnLabor"))
            oMgmtCoSetting.Phone = IIf(IsDBNull(orow("Phone")), String.Empty, orow("Phone").ToString)
            oMgmtCoSetting.Fax = IIf(IsDBNull(orow("Fax")), String.Empty, orow("Fax").ToString)
            oMgmtCoSetting.SalesTaxCode = IIf(IsDBNull(orow("SalesTaxCode")), String.Empty, orow("SalesTaxCode").ToString)
            oMgmtCoSetting.AchStatementNote = IIf(IsDBNull(orow("ACHStatementNote")), String.Empty, orow("ACHStatementNote").ToString)
            oMgmtCoSetting.UsePayLease = IIf(IsDBNull(orow("UsePayLease")), False, orow("UsePayLease"))
            oMgmtCoSetting.EnableCentralDisbursing = IIf(IsDBNull(orow("EnableCentralDisbursing")), False, orow("EnableCentralDisbursing"))
            oMgmtCoSetting.UseTelmeviaWeb2 = IIf(IsDBNull(orow("UseCaliberWeb2")), False, orow("UseCaliberWeb2"))
            ' Date columns are guarded the same way, so the CDate(Nothing) fallback is never used.
            ' A null date leaves the model's default in place.
            If Not IsDBNull(orow("DateCreated")) Then oMgmtCoSetting.DateCreated = CDate(IIf(IsDBNull(orow("DateCreated")), CDate(Nothing), orow("DateCreated")))
            If Not IsDBNull(orow("LastModified")) Then oMgmtCoSetting.LastModified = CDate(IIf(IsDBNull(orow("LastModified")), CDate(Nothing), orow("LastModified")))
            If Not IsDBNull(orow("StatementLateFeePercentage")) Then oMgmtCoSetting.StatementLateFeePercentage = CDec(IIf(IsDBNull(orow("StatementLateFeePercentage")), 0, orow("StatementLateFeePercentage")))
            If Not IsDBNull(orow("StatementLateFeeType")) Then oMgmtCoSetting.StatementLateFeeType = orow("StatementLateFeeType")
            ' Unlike the other text columns, a non-null value here is assigned without ToString
            ' and relies on implicit conversion.
            oMgmtCoSetting.PayLeaseMgmtCoId = IIf(IsDBNull(orow("PayLeaseMgmtCoId")), String.Empty, orow("PayLeaseMgmtCoId"))
            If Not IsDBNull(orow("PostingLimitDays")) Then oMgmtCoSetting.PostingLimitDays = CInt(IIf(IsDBNull(orow("PostingLimitDays")), 0, orow("PostingLimitDays")))
            ' ApGlSettingId is always set to an object. A present id is passed to the constructor
            ' in its string form.
            If Not IsDBNull(orow("APGLSettingID")) Then
                oMgmtCoSetting.ApGlSettingId = New Telmevia.Base.Models.ApGlSetting(orow("APGLSettingID").ToString)
            Else
                ' A null id still produces an ApGlSetting object, built from a fixed string of
                ' seven zeros. Callers never find this property set to Nothing.
                oMgmtCoSetting.ApGlSettingId = New Telmevia.Base.Models.ApGlSetting("0000000")
            End If
            oMgmtCoSetting.UseResaleDocs = IIf(IsDBNull(orow("UseResaleDocs")), False, orow("UseResaleDocs"))
            oMgmtCoSetting.CustomerId = CInt(IIf(IsDBNull(orow("CustomerID")), 0, orow("CustomerID")))
            oMgmtCoSetting.EnableThirdPartyVendorPayments = IIf(IsDBNull(orow("EnableThirdPartyVendorPayments")), False, orow("EnableThirdPartyVendorPayments"))
            oMgmtCoSetting.TrackVendorInsurance = IIf(IsDBNull(orow("TrackVendorInsurance")), False, orow("TrackVendorInsurance"))
            oMgmtCoSetting.UseWordPrintDialog = IIf(IsDBNull(orow("UseWordPrintDialog")), False, orow("UseWordPrintDialog"))
            oMgmtCoSetting.NoInsuranceIsExpired = IIf(IsDBNull(orow("NoInsuranceIsExpired")), False, orow("NoInsuranceIsExpired"))
            oMgmtCoSetting.UseRental = IIf(IsDBNull(orow("UseRental")), False, orow("UseRental"))
            ' The non-null branch passes the column's text form, for example "True", so the
            ' property receives it through implicit conversion from a string. The null branch
            ' passes a Boolean False.
            oMgmtCoSetting.ApAppendLongDesc = IIf(IsDBNull(orow("ApAppendLongDesc")), False, orow("ApAppendLongDesc").ToString)
            ' This follows the same text-form pattern as ApAppendLongDesc above.
            oMgmtCoSetting.DoubleNames = IIf(IsDBNull(orow("DoubleNames")), False, orow("DoubleNames").ToString)
            oMgmtCoSetting.AssignUsersBasedOnCostCenters = IIf(IsDBNull(orow("AssignUsersBasedOnCostCenters")), False, orow("AssignUsersBasedOnCostCenters"))
            oMgmtCoSetting.EnableDelinquencyInterest = IIf(IsDBNull(orow("EnableDelinquencyInterest")), False, orow("EnableDelinquencyInterest"))
            oMgmtCoSetting.UseOfficialAddress = IIf(IsDBNull(orow("UseOfficialAddress")), False, orow("UseOfficialAddress"))
            oMgmtCoSetting.AbbreviateStub = IIf(IsDBNull(orow("AbbreviateStub")), False, orow("AbbreviateStub"))
            oMgmtCoSetting.DisableAlerts = IIf(IsDBNull(orow("DisableAlerts")), False, orow("DisableAlerts"))
            ' NsfFee is copied only when present and is converted with CDec, matching the other
            ' money columns.
            If Not IsDBNull(orow("NsfFee")) Then oMgmtCoSetting.NsfFee = CDec(IIf(IsDBNull(orow("NsfFee")), 0, orow("NsfFee")))
            oMgmtCoSetting.AutoFines = IIf(IsDBNull(orow("AutoFines")), False, orow("AutoFines"))
            ' A null logo change date leaves the model's default date, because the guard skips the
            ' assignment entirely.
            If Not IsDBNull(orow("LogoLastChangeDate")) Then oMgmtCoSetting.LogoLastChangeDate = CDate(IIf(IsDBNull(orow("LogoLastChangeDate")), CDate(Nothing), orow("LogoLastChangeDate")))
            oMgmtCoSetting.PromptForVendorRating = IIf(IsDBNull(orow("PromptForVendorRating")), False, orow("PromptForVendorRating"))
            oMgmtCoSetting.Website = IIf(IsDBNull(orow("Website")), String.Empty, orow("Website").ToString)
            oMgmtCoSetting.CalPortalHeader = IIf(IsDBNull(orow("CalPortalHeader")), String.Empty, orow("CalPortalHeader").ToString)
            oMgmtCoSetting.PreviewPartner = IIf(IsDBNull(orow("PreviewPartner")), False, orow("PreviewPartner"))
            oMgmtCoSetting.AllowCompanyMgmt = IIf(IsDBNull(orow("AllowCompanyMgmt")), False, orow("AllowCompanyMgmt"))
            ' This is the last column mapped. Any exception raised during the copy is rethrown by
            ' the bare Throw below, which keeps the original stack trace. In that case the
            ' half-filled object is never returned.
            oMgmtCoSetting.BankingBeneficialOwnerName = IIf(IsDBNull(orow("BankingBeneficialOwnerName")), String.Empty, orow("BankingBeneficialOwnerName").ToString)

        Catch ex As Exception

            '//Throw exceptions to outer exception handler
            Throw

        End Try

        '//Return populated MgmtCoSetting object
        Return oMgmtCoSetting

    End Function

#End Region

End Class
