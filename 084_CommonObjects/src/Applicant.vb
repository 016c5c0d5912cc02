' Holds one applicant record as a flat set of properties and moves it to and from the database.
' The DataRow constructor fills the properties column by column through the xNullFunctions
' helpers, and decrypts the two SSN columns with Functions.DECRYPT64 on the way in. Save builds an
' ordered OleDbParameter array through LoadDBParams, encrypting the SSNs again, runs the
' SaveApplicant stored procedure through Globals.DT, and for an unsaved record copies the @NewID
' output back into ApplicantID. Delete runs DeleteObject by ID. Both depend on
' SharedObjects.Globals.gUsr being set, because its RefID is sent as the acting user.
Imports System.Data.OleDb
Imports AlmeVo
Imports SharedObjects

Public Class Applicant
    Public Property ApplicantID As Integer
    ''' <summary>
    ''' ClientID, GroupID, UnitID, StatusID and StatusText are not read by the DataRow constructor
    ''' and not sent by LoadDBParams. They keep whatever the caller assigns, and changing them here
    ''' has no effect on what SaveApplicant writes.
    ''' </summary>
    Public Property ClientID As Integer
    Public Property GroupID As Integer
    Public Property UnitID As Integer
    Public Property StatusID As Integer
    Public Property StatusText As String
    ''' <summary>
    ''' Every string property starts as "" rather than Nothing, so an instance built with the
    ''' parameterless constructor can be passed straight to LoadDBParams. Names ending in 1 and 2
    ''' form parallel sets of the same details; each member of a pair is loaded from and saved to
    ''' its own column.
    ''' </summary>
    Public Property Title1 As String = ""
    Public Property FirstName1 As String = ""
    Public Property MiddleInitial1 As String = ""
    Public Property LastName1 As String = ""
    Public Property Suffix1 As String = ""
    Public Property Title2 As String = ""
    Public Property FirstName2 As String = ""
    Public Property MiddleInitial2 As String = ""
    Public Property LastName2 As String = ""
    Public Property Suffix2 As String = ""
    ''' <summary>
    ''' DisplayName is loaded from its own column and saved as given. Nothing in this class builds
    ''' it from the title, first, middle, last or suffix fields, so a caller that edits the name
    ''' parts must update DisplayName itself. ToString returns it.
    ''' </summary>
    Public Property Entity As String = ""
    Public Property DisplayName As String = ""
    ''' <summary>
    ''' LoadDBParams sends the address fields as VarChar with sizes 50 for UnitNumber, 150 for each
    ''' address line, 100 for City and Country, 50 for State and 20 for ZipCode. A column width
    ''' change in the database needs the matching size changed there too.
    ''' </summary>
    Public Property UnitNumber As String = ""
    Public Property Address1 As String = ""
    Public Property Address2 As String = ""
    Public Property City As String = ""
    Public Property State As String = ""
    Public Property ZipCode As String = ""
    Public Property Country As String = ""
    ''' <summary>
    ''' Phone numbers are plain strings with no format check here. They are sent as VarChar of size
    ''' 50; the two email fields are sent as LongVarChar with size 0.
    ''' </summary>
    Public Property HomePhone As String = ""
    Public Property WorkPhone As String = ""
    Public Property CellPhone1 As String = ""
    Public Property CellPhone2 As String = ""
    Public Property Email1 As String = ""
    Public Property Email2 As String = ""
    ''' <summary>
    ''' Date is a value type, so DOB1 and DOB2 can never be Nothing. A new instance holds the Date
    ''' default of 1 January 0001 until assigned, and that value is what Save sends if nothing else
    ''' is set.
    ''' </summary>
    Public Property DOB1 As Date
    Public Property DOB2 As Date
    ''' <summary>
    ''' DOB1Set and DOB2Set are stored and loaded as their own boolean columns beside the dates. The
    ''' code never derives them from DOB1 or DOB2, so they change only when a caller sets them or a
    ''' row is loaded.
    ''' </summary>
    Public Property DOB1Set As Boolean
    Public Property DOB2Set As Boolean
    ''' <summary>
    ''' In memory these hold plain text. The constructor passes the stored column through
    ''' Functions.DECRYPT64, and LoadDBParams passes the property through Functions.ENCRYPT64 before
    ''' sending it as LongVarChar. A value loaded and saved unchanged therefore makes one decrypt
    ''' and one encrypt round trip.
    ''' </summary>
    Public Property SSN1 As String = ""
    Public Property SSN2 As String = ""
    ''' <summary>
    ''' ID number and source pairs are sent as VarChar of size 50. AddressOnLicense and both
    ''' FormerLastNames fields go as LongVarChar.
    ''' </summary>
    Public Property IDNumber1 As String = ""
    Public Property IDNumber2 As String = ""
    Public Property IDSource1 As String = ""
    Public Property IDSource2 As String = ""
    Public Property AddressOnLicense As String = ""
    Public Property FormerLastNames1 As String = ""
    Public Property FormerLastNames2 As String = ""
    ''' <summary>
    ''' Height is kept as free text (VarChar 50), while Weight is an Integer sent as
    ''' OleDbType.Integer. No unit or range is enforced in this class.
    ''' </summary>
    Public Property Height1 As String = ""
    Public Property Height2 As String = ""
    Public Property Weight1 As Integer
    Public Property Weight2 As Integer
    ''' <summary>
    ''' Sex1 and Sex2 are stored in the database as integers. The enum members' numeric values are
    ''' what get saved, so renumbering AlmeVo.Enums.Sex would change the meaning of existing
    ''' rows.
    ''' </summary>
    Public Property Sex1 As AlmeVo.Enums.Sex
    ''' <summary>
    ''' See the note on Sex1; Sex2 is loaded and saved the same way, as the integer value of its
    ''' enum member.
    ''' </summary>
    Public Property Sex2 As AlmeVo.Enums.Sex
    Public Property EyeColor1 As String = ""
    Public Property EyeColor2 As String = ""
    Public Property Hair1 As String = ""
    Public Property Hair2 As String = ""
    ''' <summary>
    ''' Like Sex1 and Sex2, MaritalStatus is saved as the integer value of its enum member and read
    ''' back through iNull. Existing rows therefore depend on the numbering of
    ''' AlmeVo.Enums.MaritalStatuses staying fixed.
    ''' </summary>
    Public Property MaritalStatus As AlmeVo.Enums.MaritalStatuses
    Public Property USCitizen1 As Boolean
    Public Property USCitizen2 As Boolean
    ''' <summary>
    ''' Smoker and Animals are plain booleans sent as OleDbType.Boolean. The Pets list is a separate
    ''' collection and is not filled or saved by this class.
    ''' </summary>
    Public Property Smoker As Boolean
    Public Property Animals As Boolean
    ''' <summary>
    ''' Money amounts use Decimal and go out as OleDbType.Decimal with size 0. On load they pass
    ''' through decNull, which takes an extra fourth argument that the string, integer and date
    ''' helpers do not.
    ''' </summary>
    Public Property CurrentRent As Decimal
    Public Property CurrentApartmentName As String = ""
    Public Property CurrentOwnerManagerName As String = ""
    Public Property CurrentOwnerManagerPhone As String = ""
    ''' <summary>
    ''' As with the birth dates, a move-in date that was never assigned stays at the Date default of
    ''' 1 January 0001 and is saved that way.
    ''' </summary>
    Public Property CurrentAddressMoveInDate As Date
    Public Property CurrentReasonForLeaving As String = ""
    ''' <summary>
    ''' The prior address block mirrors the current one field for field. It also adds
    ''' PriorAddressMoveOutDate, and its parameter sizes in LoadDBParams match those of the current
    ''' address.
    ''' </summary>
    Public Property PriorUnitNumber As String = ""
    Public Property PriorAddress1 As String = ""
    Public Property PriorAddress2 As String = ""
    Public Property PriorCity As String = ""
    Public Property PriorState As String = ""
    Public Property PriorZipCode As String = ""
    Public Property PriorCountry As String = ""
    Public Property PriorRent As Decimal
    Public Property PriorApartmentName As String = ""
    Public Property PriorOwnerManagerName As String = ""
    Public Property PriorOwnerManagerPhone As String = ""
    Public Property PriorAddressMoveInDate As Date
    Public Property PriorAddressMoveOutDate As Date
    Public Property PriorReasonForLeaving As String = ""
    ''' <summary>
    ''' Two current employers and one prior employer share the same shape: name, address, phone,
    ''' position, monthly income, start date and supervisor details. Name, position and supervisor
    ''' name go as VarChar 200, address lines as 150. The prior employer alone carries an end date.
    ''' </summary>
    Public Property CurrentEmployer1 As String = ""
    Public Property CurrentEmployer1Address1 As String = ""
    Public Property CurrentEmployer1Address2 As String = ""
    Public Property CurrentEmployer1City As String = ""
    Public Property CurrentEmployer1State As String = ""
    Public Property CurrentEmployer1ZipCode As String = ""
    Public Property CurrentEmployer1Country As String = ""
    Public Property CurrentEmployer1Phone As String = ""
    Public Property CurrentEmployer1Position As String = ""
    Public Property CurrentEmployer1MonthlyIncome As Decimal
    Public Property CurrentEmployer1StartDate As Date
    Public Property CurrentEmployer1SupervisorName As String = ""
    Public Property CurrentEmployer1SupervisorPhone As String = ""
    Public Property CurrentEmployer2 As String = ""
    Public Property CurrentEmployer2Address1 As String = ""
    Public Property CurrentEmployer2Address2 As String = ""
    Public Property CurrentEmployer2City As String = ""
    Public Property CurrentEmployer2State As String = ""
    Public Property CurrentEmployer2ZipCode As String = ""
    Public Property CurrentEmployer2Country As String = ""
    Public Property CurrentEmployer2Phone As String = ""
    Public Property CurrentEmployer2Position As String = ""
    Public Property CurrentEmployer2MonthlyIncome As Decimal
    Public Property CurrentEmployer2StartDate As Date
    Public Property CurrentEmployer2SupervisorName As String = ""
    Public Property CurrentEmployer2SupervisorPhone As String = ""
    Public Property PriorEmployer As String = ""
    Public Property PriorEmployerAddress1 As String = ""
    Public Property PriorEmployerAddress2 As String = ""
    Public Property PriorEmployerCity As String = ""
    Public Property PriorEmployerState As String = ""
    Public Property PriorEmployerZipCode As String = ""
    Public Property PriorEmployerCountry As String = ""
    Public Property PriorEmployerPhone As String = ""
    Public Property PriorEmployerPosition As String = ""
    Public Property PriorEmployerMonthlyIncome As Decimal
    Public Property PriorEmployerStartDate As Date
    Public Property PriorEmployerEndDate As Date
    Public Property PriorEmployerSupervisorName As String = ""
    Public Property PriorEmployerSupervisorPhone As String = ""
    ''' <summary>
    ''' Bank details are short VarChar fields. MajorCreditCards, OtherIncome and PastCreditProblems
    ''' are free text sent as LongVarChar.
    ''' </summary>
    Public Property BankName As String = ""
    Public Property BankCity As String = ""
    Public Property BankState As String = ""
    Public Property BankZipCode As String = ""
    Public Property MajorCreditCards As String = ""
    Public Property OtherIncome As String = ""
    Public Property PastCreditProblems As String = ""
    ''' <summary>
    ''' History answers are independent yes/no flags. FelonyInfo is separate free text, and nothing
    ''' in this class ties its content to FelonyConviction or FelonyPending.
    ''' </summary>
    Public Property Evicted As Boolean
    Public Property EarlyTermination As Boolean
    Public Property Bankruptcy As Boolean
    Public Property SuedForRent As Boolean
    Public Property SuedForDamage As Boolean
    Public Property FelonyConviction As Boolean
    Public Property FelonyPending As Boolean
    Public Property FelonyInfo As String = ""
    Public Property Referred As Boolean  'this is a flag to show that it was referred by some method
    ''' <summary>
    ''' The agent company and agent name are VarChar 200. OtherReferredBy is free text. Each of
    ''' these is stored regardless of the value of Referred.
    ''' </summary>
    Public Property LocatorAgentCompanyName As String = ""
    Public Property LocatorAgentName As String = ""
    Public Property OtherReferredBy As String = ""
    ''' <summary>
    ''' SelfReferredSourceType is saved as the integer value of its AlmeVo.Enums.ReferralSources
    ''' member and loaded back through iNull, so the enum numbering must stay stable.
    ''' SelfReferredSourceInfo holds the accompanying free text.
    ''' </summary>
    Public Property SelfReferred As Boolean
    Public Property SelfReferredSourceType As AlmeVo.Enums.ReferralSources
    Public Property SelfReferredSourceInfo As String = ""
    ''' <summary>
    ''' Emergency contact fields are all VarChar. Note that EmergencyContactCity is sized 150 in
    ''' LoadDBParams, while the applicant's own City is sized 100.
    ''' </summary>
    Public Property EmergencyContactName As String = ""
    Public Property EmergencyContactAddress As String = ""
    Public Property EmergencyContactCity As String = ""
    Public Property EmergencyContactState As String = ""
    Public Property EmergencyContactZipCode As String = ""
    Public Property EmergencyContactWorkPhone As String = ""
    Public Property EmergencyContactHomePhone As String = ""
    Public Property EmergencyContactCellPhone As String = ""
    Public Property EmergencyContactRelationship As String = ""

    ''' <summary>
    ''' The four affidavit flags are independent booleans, each with its own column and parameter.
    ''' </summary>
    Public Property EntryAffidavitPerson As Boolean
    Public Property EntryAffidavitSpouse As Boolean
    Public Property EntryAffidavitParent As Boolean
    Public Property EntryAffidavitChild As Boolean

    ''' <summary>
    ''' These collections start empty on every new instance. Neither constructor nor Save touches
    ''' them, so anything placed in them persists only through code elsewhere.
    ''' </summary>
    Public Property Vehicles As New List(Of Vehicle)
    Public Property Documents As New List(Of CommonClasses.Document)
    Public Property Notes As New List(Of CommonClasses.Note)
    Public Property Pets As New List(Of CommonClasses.Pet)

    ''' <summary>
    ''' The housing preference flags are all independent booleans. The code does not make groups
    ''' such as Bedrooms1 to Bedrooms4 or Parking1 to Parking3 mutually exclusive: if both Bedrooms2
    ''' and Bedrooms3 are True, both are saved as True.
    ''' </summary>
    Public Property SingleFamily As Boolean
    Public Property Townhome As Boolean
    Public Property Duplex As Boolean
    Public Property Apartment As Boolean
    Public Property Condo As Boolean
    Public Property Transient As Boolean
    Public Property Studio As Boolean
    Public Property Bedrooms1 As Boolean
    Public Property Bedrooms2 As Boolean
    Public Property Bedrooms3 As Boolean
    Public Property Bedrooms4 As Boolean
    Public Property Bathrooms1 As Boolean
    Public Property Bathrooms1andHalf As Boolean
    Public Property Bathrooms2 As Boolean
    Public Property Bathrooms3 As Boolean
    Public Property YardFront As Boolean
    Public Property YardBack As Boolean
    Public Property YardFenced As Boolean
    Public Property Parking1 As Boolean
    Public Property Parking2 As Boolean
    Public Property Parking3 As Boolean
    Public Property ParkingTypeGarage As Boolean
    Public Property ParkingTypeCarport As Boolean
    Public Property PoolPrivate As Boolean
    Public Property PoolCommunity As Boolean
    Public Property SpaPrivate As Boolean
    Public Property SpaCommunity As Boolean
    Public Property Gym As Boolean
    ''' <summary>
    ''' Lists, combo boxes and string conversions that call ToString show the stored DisplayName. An
    ''' instance whose DisplayName was never set shows as an empty string, because the property
    ''' defaults to "".
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Me.DisplayName
    End Function
    ''' <summary>
    ''' Leaves every property at its default: IDs 0, strings "", booleans False, decimals 0 and
    ''' dates at 1 January 0001. Because ApplicantID is 0, the first Save inserts a new record and
    ''' picks up its ID.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Copies one row, typically from a query over the applicant data, into the properties. Each
    ''' column goes through the xNullFunctions helper for its property type: sNull for strings,
    ''' iNull for integers and enums, bNull for booleans, dNull for dates and decNull for decimals.
    ''' The row must contain every column named here; the DataRow indexer throws ArgumentException
    ''' when a column name is missing.
    ''' </summary>
    Public Sub New(dr As DataRow)
        ' Only ApplicantID among the key fields is read; ClientID, GroupID, UnitID, StatusID and
        ' StatusText are left at their defaults.
        Me.ApplicantID = xNullFunctions.iNull(dr("ApplicantID"), 0, True)
        Me.Title1 = xNullFunctions.sNull(dr("Title1"), 0, True)
        Me.FirstName1 = xNullFunctions.sNull(dr("FirstName1"), 0, True)
        Me.MiddleInitial1 = xNullFunctions.sNull(dr("MiddleInitial1"), 0, True)
        Me.LastName1 = xNullFunctions.sNull(dr("LastName1"), 0, True)
        Me.Suffix1 = xNullFunctions.sNull(dr("Suffix1"), 0, True)
        Me.Title2 = xNullFunctions.sNull(dr("Title2"), 0, True)
        Me.FirstName2 = xNullFunctions.sNull(dr("FirstName2"), 0, True)
        Me.MiddleInitial2 = xNullFunctions.sNull(dr("MiddleInitial2"), 0, True)
        Me.LastName2 = xNullFunctions.sNull(dr("LastName2"), 0, True)
        Me.Suffix2 = xNullFunctions.sNull(dr("Suffix2"), 0, True)
        Me.Entity = xNullFunctions.sNull(dr("Entity"), 0, True)
        ' Read as stored, not recomputed from the name parts loaded above.
        Me.DisplayName = xNullFunctions.sNull(dr("DisplayName"), 0, True)
        Me.UnitNumber = xNullFunctions.sNull(dr("UnitNumber"), 0, True)
        Me.Address1 = xNullFunctions.sNull(dr("Address1"), 0, True)
        Me.Address2 = xNullFunctions.sNull(dr("Address2"), 0, True)
        Me.City = xNullFunctions.sNull(dr("City"), 0, True)
        Me.State = xNullFunctions.sNull(dr("State"), 0, True)
        Me.ZipCode = xNullFunctions.sNull(dr("ZipCode"), 0, True)
        Me.Country = xNullFunctions.sNull(dr("Country"), 0, True)
        Me.HomePhone = xNullFunctions.sNull(dr("HomePhone"), 0, True)
        Me.WorkPhone = xNullFunctions.sNull(dr("WorkPhone"), 0, True)
        Me.CellPhone1 = xNullFunctions.sNull(dr("CellPhone1"), 0, True)
        Me.CellPhone2 = xNullFunctions.sNull(dr("CellPhone2"), 0, True)
        Me.Email1 = xNullFunctions.sNull(dr("Email1"), 0, True)
        Me.Email2 = xNullFunctions.sNull(dr("Email2"), 0, True)
        ' Dates come through dNull, and the matching Set flags are read from their own columns
        ' just below rather than inferred from these values.
        Me.DOB1 = xNullFunctions.dNull(dr("DOB1"), 0, True)
        Me.DOB2 = xNullFunctions.dNull(dr("DOB2"), 0, True)
        Me.DOB1Set = xNullFunctions.bNull(dr("DOB1Set"), 0, True)
        Me.DOB2Set = xNullFunctions.bNull(dr("DOB2Set"), 0, True)
        ' The stored SSN text goes through sNull first and then through Functions.DECRYPT64, so
        ' the property holds the decrypted form. LoadDBParams reverses this with ENCRYPT64 when
        ' saving.
        Me.SSN1 = Functions.DECRYPT64(xNullFunctions.sNull(dr("SSN1"), 0, True))
        Me.SSN2 = Functions.DECRYPT64(xNullFunctions.sNull(dr("SSN2"), 0, True))
        Me.IDNumber1 = xNullFunctions.sNull(dr("IDNumber1"), 0, True)
        Me.IDSource1 = xNullFunctions.sNull(dr("IDSource1"), 0, True)
        Me.IDNumber2 = xNullFunctions.sNull(dr("IDNumber2"), 0, True)
        Me.IDSource2 = xNullFunctions.sNull(dr("IDSource2"), 0, True)
        Me.AddressOnLicense = xNullFunctions.sNull(dr("AddressOnLicense"), 0, True)
        Me.FormerLastNames1 = xNullFunctions.sNull(dr("FormerLastNames1"), 0, True)
        Me.FormerLastNames2 = xNullFunctions.sNull(dr("FormerLastNames2"), 0, True)
        Me.Height1 = xNullFunctions.sNull(dr("Height1"), 0, True)
        Me.Height2 = xNullFunctions.sNull(dr("Height2"), 0, True)
        ' Weight columns are read as integers through iNull, while heights above are strings.
        Me.Weight1 = xNullFunctions.iNull(dr("Weight1"), 0, True)
        Me.Weight2 = xNullFunctions.iNull(dr("Weight2"), 0, True)
        ' iNull returns an Integer, which is assigned straight to an enum property. This compiles
        ' only with Option Strict Off, and any stored integer is accepted even if it matches no
        ' member of AlmeVo.Enums.Sex.
        Me.Sex1 = xNullFunctions.iNull(dr("Sex1"), 0, True)
        Me.Sex2 = xNullFunctions.iNull(dr("Sex2"), 0, True)
        Me.EyeColor1 = xNullFunctions.sNull(dr("EyeColor1"), 0, True)
        Me.EyeColor2 = xNullFunctions.sNull(dr("EyeColor2"), 0, True)
        Me.Hair1 = xNullFunctions.sNull(dr("Hair1"), 0, True)
        Me.Hair2 = xNullFunctions.sNull(dr("Hair2"), 0, True)
        ' Same Integer-to-enum assignment as for Sex1 and Sex2, so any integer in the
        ' MaritalStatus column is accepted whether or not it names a member.
        Me.MaritalStatus = xNullFunctions.iNull(dr("MaritalStatus"), 0, True)
        Me.USCitizen1 = xNullFunctions.bNull(dr("USCitizen1"), 0, True)
        Me.USCitizen2 = xNullFunctions.bNull(dr("USCitizen2"), 0, True)
        Me.Smoker = xNullFunctions.bNull(dr("Smoker"), 0, True)
        Me.Animals = xNullFunctions.bNull(dr("Animals"), 0, True)
        ' The decimal columns are the only ones read with a fourth argument (Nothing) to the
        ' helper.
        Me.CurrentRent = xNullFunctions.decNull(dr("CurrentRent"), 0, True, Nothing)
        Me.CurrentApartmentName = xNullFunctions.sNull(dr("CurrentApartmentName"), 0, True)
        Me.CurrentOwnerManagerName = xNullFunctions.sNull(dr("CurrentOwnerManagerName"), 0, True)
        Me.CurrentOwnerManagerPhone = xNullFunctions.sNull(dr("CurrentOwnerManagerPhone"), 0, True)
        Me.CurrentAddressMoveInDate = xNullFunctions.dNull(dr("CurrentAddressMoveInDate"), 0, True)
        Me.CurrentReasonForLeaving = xNullFunctions.sNull(dr("CurrentReasonForLeaving"), 0, True)
        Me.PriorUnitNumber = xNullFunctions.sNull(dr("PriorUnitNumber"), 0, True)
        Me.PriorAddress1 = xNullFunctions.sNull(dr("PriorAddress1"), 0, True)
        Me.PriorAddress2 = xNullFunctions.sNull(dr("PriorAddress2"), 0, True)
        Me.PriorCity = xNullFunctions.sNull(dr("PriorCity"), 0, True)
        Me.PriorState = xNullFunctions.sNull(dr("PriorState"), 0, True)
        Me.PriorZipCode = xNullFunctions.sNull(dr("PriorZipCode"), 0, True)
        Me.PriorCountry = xNullFunctions.sNull(dr("PriorCountry"), 0, True)
        Me.PriorRent = xNullFunctions.decNull(dr("PriorRent"), 0, True, Nothing)
        Me.PriorApartmentName = xNullFunctions.sNull(dr("PriorApartmentName"), 0, True)
        Me.PriorOwnerManagerName = xNullFunctions.sNull(dr("PriorOwnerManagerName"), 0, True)
        Me.PriorOwnerManagerPhone = xNullFunctions.sNull(dr("PriorOwnerManagerPhone"), 0, True)
        Me.PriorAddressMoveInDate = xNullFunctions.dNull(dr("PriorAddressMoveInDate"), 0, True)
        Me.PriorAddressMoveOutDate = xNullFunctions.dNull(dr("PriorAddressMoveOutDate"), 0, True)
        Me.PriorReasonForLeaving = xNullFunctions.sNull(dr("PriorReasonForLeaving"), 0, True)
        ' Employer blocks are read in the same order as their properties are declared: first
        ' employer, second employer, then prior employer with its extra end date.
        Me.CurrentEmployer1 = xNullFunctions.sNull(dr("CurrentEmployer1"), 0, True)
        Me.CurrentEmployer1Address1 = xNullFunctions.sNull(dr("CurrentEmployer1Address1"), 0, True)
        Me.CurrentEmployer1Address2 = xNullFunctions.sNull(dr("CurrentEmployer1Address2"), 0, True)
        Me.CurrentEmployer1City = xNullFunctions.sNull(dr("CurrentEmployer1City"), 0, True)
        Me.CurrentEmployer1State = xNullFunctions.sNull(dr("CurrentEmployer1State"), 0, True)
        Me.CurrentEmployer1ZipCode = xNullFunctions.sNull(dr("CurrentEmployer1ZipCode"), 0, True)
        Me.CurrentEmployer1Country = xNullFunctions.sNull(dr("CurrentEmployer1Country"), 0, True)
        Me.CurrentEmployer1Phone = xNullFunctions.sNull(dr("CurrentEmployer1Phone"), 0, True)
        Me.CurrentEmployer1Position = xNullFunctions.sNull(dr("CurrentEmployer1Position"), 0, True)
        Me.CurrentEmployer1MonthlyIncome = xNullFunctions.decNull(dr("CurrentEmployer1MonthlyIncome"), 0, True, Nothing)
        Me.CurrentEmployer1StartDate = xNullFunctions.dNull(dr("CurrentEmployer1StartDate"), 0, True)
        Me.CurrentEmployer1SupervisorName = xNullFunctions.sNull(dr("CurrentEmployer1SupervisorName"), 0, True)
        Me.CurrentEmployer1SupervisorPhone = xNullFunctions.sNull(dr("CurrentEmployer1SupervisorPhone"), 0, True)
        Me.CurrentEmployer2 = xNullFunctions.sNull(dr("CurrentEmployer2"), 0, True)
        Me.CurrentEmployer2Address1 = xNullFunctions.sNull(dr("CurrentEmployer2Address1"), 0, True)
        Me.CurrentEmployer2Address2 = xNullFunctions.sNull(dr("CurrentEmployer2Address2"), 0, True)
        Me.CurrentEmployer2City = xNullFunctions.sNull(dr("CurrentEmployer2City"), 0, True)
        Me.CurrentEmployer2State = xNullFunctions.sNull(dr("CurrentEmployer2State"), 0, True)
        Me.CurrentEmployer2ZipCode = xNullFunctions.sNull(dr("CurrentEmployer2ZipCode"), 0, True)
        Me.CurrentEmployer2Country = xNullFunctions.sNull(dr("CurrentEmployer2Country"), 0, True)
        Me.CurrentEmployer2Phone = xNullFunctions.sNull(dr("CurrentEmployer2Phone"), 0, True)
        Me.CurrentEmployer2Position = xNullFunctions.sNull(dr("CurrentEmployer2Position"), 0, True)
        Me.CurrentEmployer2MonthlyIncome = xNullFunctions.decNull(dr("CurrentEmployer2MonthlyIncome"), 0, True, Nothing)
        Me.CurrentEmployer2StartDate = xNullFunctions.dNull(dr("CurrentEmployer2StartDate"), 0, True)
        Me.CurrentEmployer2SupervisorName = xNullFunctions.sNull(dr("CurrentEmployer2SupervisorName"), 0, True)
        Me.CurrentEmployer2SupervisorPhone = xNullFunctions.sNull(dr("CurrentEmployer2SupervisorPhone"), 0, True)
        Me.PriorEmployer = xNullFunctions.sNull(dr("PriorEmployer"), 0, True)
        Me.PriorEmployerAddress1 = xNullFunctions.sNull(dr("PriorEmployerAddress1"), 0, True)
        Me.PriorEmployerAddress2 = xNullFunctions.sNull(dr("PriorEmployerAddress2"), 0, True)
        Me.PriorEmployerCity = xNullFunctions.sNull(dr("PriorEmployerCity"), 0, True)
        Me.PriorEmployerState = xNullFunctions.sNull(dr("PriorEmployerState"), 0, True)
        Me.PriorEmployerZipCode = xNullFunctions.sNull(dr("PriorEmployerZipCode"), 0, True)
        Me.PriorEmployerCountry = xNullFunctions.sNull(dr("PriorEmployerCountry"), 0, True)
        Me.PriorEmployerPhone = xNullFunctions.sNull(dr("PriorEmployerPhone"), 0, True)
        Me.PriorEmployerPosition = xNullFunctions.sNull(dr("PriorEmployerPosition"), 0, True)
        Me.PriorEmployerMonthlyIncome = xNullFunctions.decNull(dr("PriorEmployerMonthlyIncome"), 0, True, Nothing)
        Me.PriorEmployerStartDate = xNullFunctions.dNull(dr("PriorEmployerStartDate"), 0, True)
        Me.PriorEmployerEndDate = xNullFunctions.dNull(dr("PriorEmployerEndDate"), 0, True)
        Me.PriorEmployerSupervisorName = xNullFunctions.sNull(dr("PriorEmployerSupervisorName"), 0, True)
        Me.PriorEmployerSupervisorPhone = xNullFunctions.sNull(dr("PriorEmployerSupervisorPhone"), 0, True)
        Me.BankName = xNullFunctions.sNull(dr("BankName"), 0, True)
        Me.BankCity = xNullFunctions.sNull(dr("BankCity"), 0, True)
        Me.BankState = xNullFunctions.sNull(dr("BankState"), 0, True)
        Me.BankZipCode = xNullFunctions.sNull(dr("BankZipCode"), 0, True)
        Me.MajorCreditCards = xNullFunctions.sNull(dr("MajorCreditCards"), 0, True)
        Me.OtherIncome = xNullFunctions.sNull(dr("OtherIncome"), 0, True)
        Me.PastCreditProblems = xNullFunctions.sNull(dr("PastCreditProblems"), 0, True)
        Me.Evicted = xNullFunctions.bNull(dr("Evicted"), 0, True)
        Me.EarlyTermination = xNullFunctions.bNull(dr("EarlyTermination"), 0, True)
        Me.Bankruptcy = xNullFunctions.bNull(dr("Bankruptcy"), 0, True)
        Me.SuedForRent = xNullFunctions.bNull(dr("SuedForRent"), 0, True)
        Me.SuedForDamage = xNullFunctions.bNull(dr("SuedForDamage"), 0, True)
        Me.FelonyConviction = xNullFunctions.bNull(dr("FelonyConviction"), 0, True)
        Me.FelonyPending = xNullFunctions.bNull(dr("FelonyPending"), 0, True)
        Me.FelonyInfo = xNullFunctions.sNull(dr("FelonyInfo"), 0, True)
        Me.Referred = xNullFunctions.bNull(dr("Referred"), 0, True)
        Me.LocatorAgentCompanyName = xNullFunctions.sNull(dr("LocatorAgentCompanyName"), 0, True)
        Me.LocatorAgentName = xNullFunctions.sNull(dr("LocatorAgentName"), 0, True)
        Me.OtherReferredBy = xNullFunctions.sNull(dr("OtherReferredBy"), 0, True)
        Me.SelfReferred = xNullFunctions.bNull(dr("SelfReferred"), 0, True)
        ' Another Integer-to-enum assignment, here into ReferralSources; it is accepted the same
        ' way as the Sex columns.
        Me.SelfReferredSourceType = xNullFunctions.iNull(dr("SelfReferredSourceType"), 0, True)
        Me.SelfReferredSourceInfo = xNullFunctions.sNull(dr("SelfReferredSourceInfo"), 0, True)
        Me.EmergencyContactName = xNullFunctions.sNull(dr("EmergencyContactName"), 0, True)
        Me.EmergencyContactAddress = xNullFunctions.sNull(dr("EmergencyContactAddress"), 0, True)
        Me.EmergencyContactCity = xNullFunctions.sNull(dr("EmergencyContactCity"), 0, True)
        Me.EmergencyContactState = xNullFunctions.sNull(dr("EmergencyContactState"), 0, True)
        Me.EmergencyContactZipCode = xNullFunctions.sNull(dr("EmergencyContactZipCode"), 0, True)
        Me.EmergencyContactWorkPhone = xNullFunctions.sNull(dr("EmergencyContactWorkPhone"), 0, True)
        Me.EmergencyContactHomePhone = xNullFunctions.sNull(dr("EmergencyContactHomePhone"), 0, True)
        Me.EmergencyContactCellPhone = xNullFunctions.sNull(dr("EmergencyContactCellPhone"), 0, True)
        Me.EmergencyContactRelationship = xNullFunctions.sNull(dr("EmergencyContactRelationship"), 0, True)

        ' Affidavit flags, then the housing preference flags below, are each read as booleans
        ' through bNull, one column per property.
        Me.EntryAffidavitPerson = xNullFunctions.bNull(dr("EntryAffidavitPerson"), 0, True)
        Me.EntryAffidavitSpouse = xNullFunctions.bNull(dr("EntryAffidavitSpouse"), 0, True)
        Me.EntryAffidavitParent = xNullFunctions.bNull(dr("EntryAffidavitParent"), 0, True)
        Me.EntryAffidavitChild = xNullFunctions.bNull(dr("EntryAffidavitChild"), 0, True)

        ' Preference columns are read independently; no group is checked for more than one True
        ' value.
        Me.SingleFamily = xNullFunctions.bNull(dr("SingleFamily"), 0, True)
        Me.Townhome = xNullFunctions.bNull(dr("Townhome"), 0, True)
        Me.Duplex = xNullFunctions.bNull(dr("Duplex"), 0, True)
        Me.Apartment = xNullFunctions.bNull(dr("Apartment"), 0, True)
        Me.Condo = xNullFunctions.bNull(dr("Condo"), 0, True)
        Me.Transient = xNullFunctions.bNull(dr("Transient"), 0, True)
        Me.Studio = xNullFunctions.bNull(dr("Studio"), 0, True)
        Me.Bedrooms1 = xNullFunctions.bNull(dr("Bedrooms1"), 0, True)
        Me.Bedrooms2 = xNullFunctions.bNull(dr("Bedrooms2"), 0, True)
        Me.Bedrooms3 = xNullFunctions.bNull(dr("Bedrooms3"), 0, True)
        Me.Bedrooms4 = xNullFunctions.bNull(dr("Bedrooms4"), 0, True)
        Me.Bathrooms1 = xNullFunctions.bNull(dr("Bathrooms1"), 0, True)
        Me.Bathrooms1andHalf = xNullFunctions.bNull(dr("Bathrooms1andHalf"), 0, True)
        Me.Bathrooms2 = xNullFunctions.bNull(dr("Bathrooms2"), 0, True)
        Me.Bathrooms3 = xNullFunctions.bNull(dr("Bathrooms3"), 0, True)
        Me.YardFront = xNullFunctions.bNull(dr("YardFront"), 0, True)
        Me.YardBack = xNullFunctions.bNull(dr("YardBack"), 0, True)
        Me.YardFenced = xNullFunctions.bNull(dr("YardFenced"), 0, True)
        Me.Parking1 = xNullFunctions.bNull(dr("Parking1"), 0, True)
        Me.Parking2 = xNullFunctions.bNull(dr("Parking2"), 0, True)
        Me.Parking3 = xNullFunctions.bNull(dr("Parking3"), 0, True)
        Me.ParkingTypeGarage = xNullFunctions.bNull(dr("ParkingTypeGarage"), 0, True)
        Me.ParkingTypeCarport = xNullFunctions.bNull(dr("ParkingTypeCarport"), 0, True)
        Me.PoolPrivate = xNullFunctions.bNull(dr("PoolPrivate"), 0, True)
        Me.PoolCommunity = xNullFunctions.bNull(dr("PoolCommunity"), 0, True)
        Me.SpaPrivate = xNullFunctions.bNull(dr("SpaPrivate"), 0, True)
        Me.SpaCommunity = xNullFunctions.bNull(dr("SpaCommunity"), 0, True)
        Me.Gym = xNullFunctions.bNull(dr("Gym"), 0, True)

    End Sub

    Private Function LoadDBParams() As OleDbParameter()
        ' Create ArrayList to load parameters
        Dim alParams As New ArrayList From {
            BuildParam.BuildParam(OleDbType.Integer, Me.ApplicantID, "@ApplicantID", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.VarChar, Me.Title1, "@Title1", ParameterDirection.Input, 20),
            BuildParam.BuildParam(OleDbType.VarChar, Me.FirstName1, "@FirstName1", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.VarChar, Me.MiddleInitial1, "@MiddleInitial1", ParameterDirection.Input, 10),
            BuildParam.BuildParam(OleDbType.VarChar, Me.LastName1, "@LastName1", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.VarChar, Me.Suffix1, "@Suffix1", ParameterDirection.Input, 20),
            BuildParam.BuildParam(OleDbType.VarChar, Me.Title2, "@Title2", ParameterDirection.Input, 20),
            BuildParam.BuildParam(OleDbType.VarChar, Me.FirstName2, "@FirstName2", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.VarChar, Me.MiddleInitial2, "@MiddleInitial2", ParameterDirection.Input, 10),
            BuildParam.BuildParam(OleDbType.VarChar, Me.LastName2, "@LastName2", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.VarChar, Me.Suffix2, "@Suffix2", ParameterDirection.Input, 20),
            BuildParam.BuildParam(OleDbType.VarChar, Me.Entity, "@Entity", ParameterDirection.Input, 255),
            BuildParam.BuildParam(OleDbType.VarChar, Me.DisplayName, "@DisplayName", ParameterDirection.Input, 255),
            BuildParam.BuildParam(OleDbType.VarChar, Me.UnitNumber, "@UnitNumber", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.VarChar, Me.Address1, "@Address1", ParameterDirection.Input, 150),
            BuildParam.BuildParam(OleDbType.VarChar, Me.Address2, "@Address2", ParameterDirection.Input, 150),
            BuildParam.BuildParam(OleDbType.VarChar, Me.City, "@City", ParameterDirection.Input, 100),
            BuildParam.BuildParam(OleDbType.VarChar, Me.State, "@State", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.VarChar, Me.ZipCode, "@ZipCode", ParameterDirection.Input, 20),
            BuildParam.BuildParam(OleDbType.VarChar, Me.Country, "@Country", ParameterDirection.Input, 100),
            BuildParam.BuildParam(OleDbType.VarChar, Me.HomePhone, "@HomePhone", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.VarChar, Me.WorkPhone, "@WorkPhone", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.VarChar, Me.CellPhone1, "@CellPhone1", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.VarChar, Me.CellPhone2, "@CellPhone2", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.LongVarChar, Me.Email1, "@Email1", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.LongVarChar, Me.Email2, "@Email2", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Date, Me.DOB1, "@DOB1", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Date, Me.DOB2, "@DOB2", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.DOB1Set, "@DOB1Set", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.DOB2Set, "@DOB2Set", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.LongVarChar, Functions.ENCRYPT64(Me.SSN1), "@SSN1", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.LongVarChar, Functions.ENCRYPT64(Me.SSN2), "@SSN2", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.VarChar, Me.IDNumber1, "@IDNumber1", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.VarChar, Me.IDSource1, "@IDSource1", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.VarChar, Me.IDNumber2, "@IDNumber2", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.VarChar, Me.IDSource2, "@IDSource2", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.LongVarChar, Me.AddressOnLicense, "@AddressOnLicense", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.LongVarChar, Me.FormerLastNames1, "@FormerLastNames1", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.LongVarChar, Me.FormerLastNames2, "@FormerLastNames2", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.VarChar, Me.Height1, "@Height1", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.VarChar, Me.Height2, "@Height2", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.Integer, Me.Weight1, "@Weight1", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Integer, Me.Weight2, "@Weight2", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Integer, Me.Sex1, "@Sex1", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Integer, Me.Sex2, "@Sex2", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.VarChar, Me.EyeColor1, "@EyeColor1", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.VarChar, Me.EyeColor2, "@EyeColor2", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.VarChar, Me.Hair1, "@Hair1", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.VarChar, Me.Hair2, "@Hair2", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.Integer, Me.MaritalStatus, "@MaritalStatus", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.USCitizen1, "@USCitizen1", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.USCitizen2, "@USCitizen2", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.Smoker, "@Smoker", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.Animals, "@Animals", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.LongVarChar, "", "@AnimalInfo", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Decimal, Me.CurrentRent, "@CurrentRent", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.LongVarChar, Me.CurrentApartmentName, "@CurrentApartmentName", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.LongVarChar, Me.CurrentOwnerManagerName, "@CurrentOwnerManagerName", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.VarChar, Me.CurrentOwnerManagerPhone, "@CurrentOwnerManagerPhone", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.Date, Me.CurrentAddressMoveInDate, "@CurrentAddressMoveInDate", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.LongVarChar, Me.CurrentReasonForLeaving, "@CurrentReasonForLeaving", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.VarChar, Me.PriorUnitNumber, "@PriorUnitNumber", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.VarChar, Me.PriorAddress1, "@PriorAddress1", ParameterDirection.Input, 150),
            BuildParam.BuildParam(OleDbType.VarChar, Me.PriorAddress2, "@PriorAddress2", ParameterDirection.Input, 150),
            BuildParam.BuildParam(OleDbType.VarChar, Me.PriorCity, "@PriorCity", ParameterDirection.Input, 100),
            BuildParam.BuildParam(OleDbType.VarChar, Me.PriorState, "@PriorState", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.VarChar, Me.PriorZipCode, "@PriorZipCode", ParameterDirection.Input, 20),
            BuildParam.BuildParam(OleDbType.VarChar, Me.PriorCountry, "@PriorCountry", ParameterDirection.Input, 100),
            BuildParam.BuildParam(OleDbType.Decimal, Me.PriorRent, "@PriorRent", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.LongVarChar, Me.PriorApartmentName, "@PriorApartmentName", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.LongVarChar, Me.PriorOwnerManagerName, "@PriorOwnerManagerName", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.VarChar, Me.PriorOwnerManagerPhone, "@PriorOwnerManagerPhone", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.Date, Me.PriorAddressMoveInDate, "@PriorAddressMoveInDate", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Date, Me.PriorAddressMoveOutDate, "@PriorAddressMoveOutDate", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.LongVarChar, Me.PriorReasonForLeaving, "@PriorReasonForLeaving", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.VarChar, Me.CurrentEmployer1, "@CurrentEmployer1", ParameterDirection.Input, 200),
            BuildParam.BuildParam(OleDbType.VarChar, Me.CurrentEmployer1Address1, "@CurrentEmployer1Address1", ParameterDirection.Input, 150),
            BuildParam.BuildParam(OleDbType.VarChar, Me.CurrentEmployer1Address2, "@CurrentEmployer1Address2", ParameterDirection.Input, 150),
            BuildParam.BuildParam(OleDbType.VarChar, Me.CurrentEmployer1City, "@CurrentEmployer1City", ParameterDirection.Input, 100),
            BuildParam.BuildParam(OleDbType.VarChar, Me.CurrentEmployer1State, "@CurrentEmployer1State", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.VarChar, Me.CurrentEmployer1ZipCode, "@CurrentEmployer1ZipCode", ParameterDirection.Input, 20),
            BuildParam.BuildParam(OleDbType.VarChar, Me.CurrentEmployer1Country, "@CurrentEmployer1Country", ParameterDirection.Input, 100),
            BuildParam.BuildParam(OleDbType.VarChar, Me.CurrentEmployer1Phone, "@CurrentEmployer1Phone", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.VarChar, Me.CurrentEmployer1Position, "@CurrentEmployer1Position", ParameterDirection.Input, 200),
            BuildParam.BuildParam(OleDbType.Decimal, Me.CurrentEmployer1MonthlyIncome, "@CurrentEmployer1MonthlyIncome", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Date, Me.CurrentEmployer1StartDate, "@CurrentEmployer1StartDate", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.VarChar, Me.CurrentEmployer1SupervisorName, "@CurrentEmployer1SupervisorName", ParameterDirection.Input, 200),
            BuildParam.BuildParam(OleDbType.VarChar, Me.CurrentEmployer1SupervisorPhone, "@CurrentEmployer1SupervisorPhone", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.VarChar, Me.CurrentEmployer2, "@CurrentEmployer2", ParameterDirection.Input, 200),
            BuildParam.BuildParam(OleDbType.VarChar, Me.CurrentEmployer2Address1, "@CurrentEmployer2Address1", ParameterDirection.Input, 150),
            BuildParam.BuildParam(OleDbType.VarChar, Me.CurrentEmployer2Address2, "@CurrentEmployer2Address2", ParameterDirection.Input, 150),
            BuildParam.BuildParam(OleDbType.VarChar, Me.CurrentEmployer2City, "@CurrentEmployer2City", ParameterDirection.Input, 100),
            BuildParam.BuildParam(OleDbType.VarChar, Me.CurrentEmployer2State, "@CurrentEmployer2State", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.VarChar, Me.CurrentEmployer2ZipCode, "@CurrentEmployer2ZipCode", ParameterDirection.Input, 20),
            BuildParam.BuildParam(OleDbType.VarChar, Me.CurrentEmployer2Country, "@CurrentEmployer2Country", ParameterDirection.Input, 100),
            BuildParam.BuildParam(OleDbType.VarChar, Me.CurrentEmployer2Phone, "@CurrentEmployer2Phone", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.VarChar, Me.CurrentEmployer2Position, "@CurrentEmployer2Position", ParameterDirection.Input, 200),
            BuildParam.BuildParam(OleDbType.Decimal, Me.CurrentEmployer2MonthlyIncome, "@CurrentEmployer2MonthlyIncome", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Date, Me.CurrentEmployer2StartDate, "@CurrentEmployer2StartDate", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.VarChar, Me.CurrentEmployer2SupervisorName, "@CurrentEmployer2SupervisorName", ParameterDirection.Input, 200),
            BuildParam.BuildParam(OleDbType.VarChar, Me.CurrentEmployer2SupervisorPhone, "@CurrentEmployer2SupervisorPhone", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.VarChar, Me.PriorEmployer, "@PriorEmployer", ParameterDirection.Input, 200),
            BuildParam.BuildParam(OleDbType.VarChar, Me.PriorEmployerAddress1, "@PriorEmployerAddress1", ParameterDirection.Input, 150),
            BuildParam.BuildParam(OleDbType.VarChar, Me.PriorEmployerAddress2, "@PriorEmployerAddress2", ParameterDirection.Input, 150),
            BuildParam.BuildParam(OleDbType.VarChar, Me.PriorEmployerCity, "@PriorEmployerCity", ParameterDirection.Input, 100),
            BuildParam.BuildParam(OleDbType.VarChar, Me.PriorEmployerState, "@PriorEmployerState", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.VarChar, Me.PriorEmployerZipCode, "@PriorEmployerZipCode", ParameterDirection.Input, 20),
            BuildParam.BuildParam(OleDbType.VarChar, Me.PriorEmployerCountry, "@PriorEmployerCountry", ParameterDirection.Input, 100),
            BuildParam.BuildParam(OleDbType.VarChar, Me.PriorEmployerPhone, "@PriorEmployerPhone", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.VarChar, Me.PriorEmployerPosition, "@PriorEmployerPosition", ParameterDirection.Input, 200),
            BuildParam.BuildParam(OleDbType.Decimal, Me.PriorEmployerMonthlyIncome, "@PriorEmployerMonthlyIncome", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Date, Me.PriorEmployerStartDate, "@PriorEmployerStartDate", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Date, Me.PriorEmployerEndDate, "@PriorEmployerEndDate", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.VarChar, Me.PriorEmployerSupervisorName, "@PriorEmployerSupervisorName", ParameterDirection.Input, 200),
            BuildParam.BuildParam(OleDbType.VarChar, Me.PriorEmployerSupervisorPhone, "@PriorEmployerSupervisorPhone", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.VarChar, Me.BankName, "@BankName", ParameterDirection.Input, 200),
            BuildParam.BuildParam(OleDbType.VarChar, Me.BankCity, "@BankCity", ParameterDirection.Input, 100),
            BuildParam.BuildParam(OleDbType.VarChar, Me.BankState, "@BankState", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.VarChar, Me.BankZipCode, "@BankZipCode", ParameterDirection.Input, 20),
            BuildParam.BuildParam(OleDbType.LongVarChar, Me.MajorCreditCards, "@MajorCreditCards", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.LongVarChar, Me.OtherIncome, "@OtherIncome", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.LongVarChar, Me.PastCreditProblems, "@PastCreditProblems", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.Evicted, "@Evicted", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.EarlyTermination, "@EarlyTermination", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.Bankruptcy, "@Bankruptcy", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.SuedForRent, "@SuedForRent", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.SuedForDamage, "@SuedForDamage", ParameterDirection.Input, 200),
            BuildParam.BuildParam(OleDbType.Boolean, Me.FelonyConviction, "@FelonyConviction", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.FelonyPending, "@FelonyPending", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.LongVarChar, Me.FelonyInfo, "@FelonyInfo", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.Referred, "@Referred", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.VarChar, Me.LocatorAgentCompanyName, "@LocatorAgentCompanyName", ParameterDirection.Input, 200),
            BuildParam.BuildParam(OleDbType.VarChar, Me.LocatorAgentName, "@LocatorAgentName", ParameterDirection.Input, 200),
            BuildParam.BuildParam(OleDbType.LongVarChar, Me.OtherReferredBy, "@OtherReferredBy", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.SelfReferred, "@SelfReferred", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Integer, Me.SelfReferredSourceType, "@SelfReferredSourceType", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.LongVarChar, Me.SelfReferredSourceInfo, "@SelfReferredSourceInfo", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.VarChar, Me.EmergencyContactName, "@EmergencyContactName", ParameterDirection.Input, 200),
            BuildParam.BuildParam(OleDbType.VarChar, Me.EmergencyContactAddress, "@EmergencyContactAddress", ParameterDirection.Input, 150),
            BuildParam.BuildParam(OleDbType.VarChar, Me.EmergencyContactCity, "@EmergencyContactCity", ParameterDirection.Input, 150),
            BuildParam.BuildParam(OleDbType.VarChar, Me.EmergencyContactState, "@EmergencyContactState", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.VarChar, Me.EmergencyContactZipCode, "@EmergencyContactZipCode", ParameterDirection.Input, 20),
            BuildParam.BuildParam(OleDbType.VarChar, Me.EmergencyContactWorkPhone, "@EmergencyContactWorkPhone", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.VarChar, Me.EmergencyContactHomePhone, "@EmergencyContactHomePhone", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.VarChar, Me.EmergencyContactCellPhone, "@EmergencyContactCellPhone", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.VarChar, Me.EmergencyContactRelationship, "@EmergencyContactRelationship", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.Boolean, Me.EntryAffidavitPerson, "@EntryAffidavitPerson", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.EntryAffidavitSpouse, "@EntryAffidavitSpouse", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.EntryAffidavitParent, "@EntryAffidavitParent", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.EntryAffidavitChild, "@EntryAffidavitChild", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.SingleFamily, "@SingleFamily", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.Townhome, "@Townhome", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.Duplex, "@Duplex", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.Apartment, "@Apartment", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.Condo, "@Condo", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.Transient, "@Transient", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.Studio, "@Studio", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.Bedrooms1, "@Bedrooms1", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.Bedrooms2, "@Bedrooms2", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.Bedrooms3, "@Bedrooms3", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.Bedrooms4, "@Bedrooms4", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.Bathrooms1, "@Bathrooms1", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.Bathrooms1andHalf, "@Bathrooms1andHalf", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.Bathrooms2, "@Bathrooms2", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.Bathrooms3, "@Bathrooms3", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.YardFront, "@YardFront", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.YardBack, "@YardBack", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.YardFenced, "@YardFenced", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.Parking1, "@Parking1", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.Parking2, "@Parking2", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.Parking3, "@Parking3", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.ParkingTypeGarage, "@ParkingTypeGarage", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.ParkingTypeCarport, "@ParkingTypeCarport", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.PoolPrivate, "@PoolPrivate", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.PoolCommunity, "@PoolCommunity", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.SpaPrivate, "@SpaPrivate", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.SpaCommunity, "@SpaCommunity", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Boolean, Me.Gym, "@Gym", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)
        }

        ' Load alParams into parameters array
        Return CType(alParams.ToArray(GetType(OleDbParameter)), OleDbParameter())
    End Function
    ''' <summary>
    ''' Saves the whole record in one stored procedure call and returns True on success. On failure
    ''' eMsg holds the message from ExecuteSP, and a message box is shown before returning False, so
    ''' this method assumes a user interface is present. After a successful save of an unsaved
    ''' record, ApplicantID holds the new key.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        'will save the information and return any error message
        Dim params() As OleDbParameter = LoadDBParams()
        ' ExecuteSP runs SaveApplicant with the parameter array and fills eMsg through its ByRef
        ' argument. Output values such as @NewID are only meaningful after this call returns True.
        If Not Globals.DT.ExecuteSP("SaveApplicant", params, eMsg) Then
            ' Save reports the error itself, unlike Delete, which leaves any display to its
            ' caller.
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            ' On failure ApplicantID is left unchanged, so a new record stays at 0 and a later
            ' Save tries the insert again.
            Return False
        End If

        'Take the new ID for a new object
        If Me.ApplicantID <= 0 Then
            ' Reads @NewID as the last element of the array LoadDBParams returned, converted
            ' through iNull. For example, a new record with ApplicantID 0 that gets an output of
            ' 57 leaves ApplicantID at 57, while a record already at 12 skips this step and keeps
            ' 12. Adding a parameter after @NewID would make this read the wrong value.
            Me.ApplicantID = xNullFunctions.iNull(params(params.Length - 1).Value, 0, True)
        End If
        ' True here means ExecuteSP succeeded. The Vehicles, Documents, Notes and Pets lists are
        ' not saved by this call.
        Return True
    End Function

    ''' <summary>
    ''' Deletes the record through the DeleteObject procedure and returns True when ExecuteSQL
    ''' succeeds. No check on ApplicantID is made first, so an unsaved instance sends 0. On failure
    ''' it returns False with eMsg as set by ExecuteSQL and shows nothing itself.
    ''' </summary>
    Public Function Delete(ByRef eMsg As String) As Boolean
        Dim cmd As String = ""
        ' Builds the EXEC text from three integers: the Applicant value of Enums.ObjectTypes, this
        ' ApplicantID and the current user's RefID, each passed through iNull. For example, with
        ' ApplicantID 57 and RefID 3, the command ends in ", 57, 3". The user part needs
        ' SharedObjects.Globals.gUsr to be set.
        cmd = "EXEC DeleteObject " & xNullFunctions.iNull(Enums.ObjectTypes.Applicant, 1, True) & ", " & xNullFunctions.iNull(Me.ApplicantID, 1, True) & ", " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
        ' Nothing is passed as the third argument to ExecuteSQL. The object's properties,
        ' including ApplicantID, are left unchanged whether or not the delete succeeds.
        If Not Globals.DT.ExecuteSQL(cmd, eMsg, Nothing) Then
            Return False
        End If
        ' The result of ExecuteSQL is checked above. Whatever it wrote to eMsg is still passed
        ' back through the ByRef argument.
        Return True
    End Function
End Class
