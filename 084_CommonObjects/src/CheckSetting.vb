' Holds one saved check layout: which parts of a check are printed, a font name, style and size
' for each printed field, the table header and row text, and several position offsets. An instance
' is created empty through the one-argument constructor or filled from a database row; in the row
' case, optional columns that are absent keep the field defaults, and zero font sizes become 8.
' Save converts the fields into an ordered OleDb parameter array for the SaveCheckSetting stored
' procedure. For a record without an ID, Save then reads the new ID from the trailing output
' parameter. Delete runs a DeleteObject statement built from the ID and the current user taken
' from the shared globals.
Imports System.Data.OleDb
Imports AlmeVo.BuildParam
Imports AlmeVo.ValidationFunctions
Imports AlmeVo.xNullFunctions
Imports SharedObjects.Globals

Public Class CheckSetting

    ''' <summary>
    ''' Database key. Zero or less means the setting has not been saved yet, and Save uses exactly
    ''' that test to decide whether to read a new ID back from the procedure.
    ''' </summary>
    Private mCheckSettingID As Integer
    ''' <summary>
    ''' Display name, also what ToString returns. It is sent to the database as VarChar with a size
    ''' of 200.
    ''' </summary>
    Private mName As String = ""
    Private mIsDefault As Boolean
    ''' <summary>
    ''' Raw integer position. The CheckPosition enum below names the values 0 to 2, but neither this
    ''' field nor its property limits it to them.
    ''' </summary>
    Private mPosition As Integer
    Private mDimensions As Integer
    Private mDY As Integer
    ''' <summary>
    ''' The flags from here through mPayeeUpperCase each turn one check element on or off. Each is
    ''' read from a column of the same name by bNull and saved as an OleDbType.Boolean parameter.
    ''' </summary>
    Private mLogo As Boolean
    Private mClientName As Boolean
    Private mPhone As Boolean
    Private mUpperSigLine As Boolean
    Private mLowerSigLine As Boolean
    Private mUpperSig As Boolean
    Private mLowerSig As Boolean
    Private mCenter As Boolean
    Private mMICRAmount As Boolean
    Private mMemo As Boolean
    Private mAddress As Boolean
    Private mPayeeUpperCase As Boolean

    ''' <summary>
    ''' Every printed field has a name, style and size triple. Names start empty, styles 0 and sizes
    ''' 8, so an object built by the one-argument constructor already carries a non-zero point size
    ''' for every field.
    ''' </summary>
    Private mClientNameFontName As String = ""
    Private mClientNameFontStyle As Integer
    Private mClientNameFontSize As Decimal = 8

    Private mClientPhoneFontName As String = ""
    Private mClientPhoneFontStyle As Integer
    Private mClientPhoneFontSize As Decimal = 8

    Private mClientAddressFontName As String = ""
    Private mClientAddressFontStyle As Integer
    Private mClientAddressFontSize As Decimal = 8

    Private mCheckNumberFontName As String = ""
    Private mCheckNumberFontStyle As Integer
    Private mCheckNumberFontSize As Decimal = 8

    Private mDateFontName As String = ""
    Private mDateFontStyle As Integer
    Private mDateFontSize As Decimal = 8

    Private mAddresseeFontName As String = ""
    Private mAddresseeFontStyle As Integer
    Private mAddresseeFontSize As Decimal = 8

    Private mAmountFontName As String = ""
    Private mAmountFontStyle As Integer
    Private mAmountFontSize As Decimal = 8

    Private mAmountTextFontName As String = ""
    Private mAmountTextFontStyle As Integer
    Private mAmountTextFontSize As Decimal = 8

    Private mMailingAddressFontName As String = ""
    Private mMailingAddressFontStyle As Integer
    Private mMailingAddressFontSize As Decimal = 8

    Private mMemoFontName As String = ""
    Private mMemoFontStyle As Integer
    Private mMemoFontSize As Decimal = 8

    Private mHeaderFontName As String = ""
    Private mHeaderFontStyle As Integer
    Private mHeaderFontSize As Decimal = 8

    Private mRowsFontName As String = ""
    Private mRowsFontStyle As Integer
    Private mRowsFontSize As Decimal = 8

    ''' <summary>
    ''' Free text for the printed table's header and rows. It is saved as LongVarChar without a
    ''' size, so unlike the 100-character font names it is not given a length limit here.
    ''' </summary>
    Private mHeaders As String = ""
    Private mRows As String = ""

    Private mUsePrePrintedCheckStock As Boolean = False

    ''' <summary>
    ''' The return address, addressee and written amount offsets start at 0. The DataRow constructor
    ''' only overwrites them when the row's table has the matching column, so rows from a narrower
    ''' table leave them at 0.
    ''' </summary>
    Private mReturnAddressLeft As Integer = 0
    Private mReturnAddressTop As Integer = 0
    Private mDoubleStrikeMICR As Boolean = False

    Private mAddresseeUpDown As Integer = 0
    Private mAddresseeLeftRight As Integer = 0
    Private mWrittenAmountUpDown As Integer = 0
    Private mWrittenAmountLeftRight As Integer = 0
    Private mVoidCheckAfter As Boolean = False
    Private mVoidCheckAfterText As String = ""
    ''' <summary>
    ''' Set to True only when the loaded row's table has a VoidCheckAfter column. It therefore tells
    ''' whether the void flag came from the database or is still the False default.
    ''' </summary>
    Private mbHasVoidFields As Boolean = False

    Public Property CheckSettingID As Integer
        Get
            Return mCheckSettingID
        End Get
        Set(value As Integer)
            mCheckSettingID = value
        End Set
    End Property
    Public Property Name As String
        Get
            Return mName
        End Get
        Set(value As String)
            mName = value
        End Set
    End Property
    Public Property IsDefault As Boolean
        Get
            Return mIsDefault
        End Get
        Set(value As Boolean)
            mIsDefault = value
        End Set
    End Property
    ''' <summary>Where the check sits on the page, top to bottom (Position holds the value).</summary>
    Public Enum CheckPosition
        Top = 0
        Middle = 1
        Bottom = 2
    End Enum

    ''' <summary>
    ''' Typed as Integer rather than CheckPosition, so callers convert to and from the enum
    ''' themselves and any integer is accepted.
    ''' </summary>
    Public Property Position As Integer
        Get
            Return mPosition
        End Get
        Set(value As Integer)
            mPosition = value
        End Set
    End Property
    Public Property Dimensions As Integer
        Get
            Return mDimensions
        End Get
        Set(value As Integer)
            mDimensions = value
        End Set
    End Property
    Public Property DY As Integer
        Get
            Return mDY
        End Get
        Set(value As Integer)
            mDY = value
        End Set
    End Property
#Region "Check Options"
    Public Property Logo As Boolean
        Get
            Return mLogo
        End Get
        Set(value As Boolean)
            mLogo = value
        End Set
    End Property
    Public Property ClientName As Boolean
        Get
            Return mClientName
        End Get
        Set(value As Boolean)
            mClientName = value
        End Set
    End Property
    Public Property Phone As Boolean
        Get
            Return mPhone
        End Get
        Set(value As Boolean)
            mPhone = value
        End Set
    End Property
    Public Property UpperSigLine As Boolean
        Get
            Return mUpperSigLine
        End Get
        Set(value As Boolean)
            mUpperSigLine = value
        End Set
    End Property
    Public Property LowerSigLine As Boolean
        Get
            Return mLowerSigLine
        End Get
        Set(value As Boolean)
            mLowerSigLine = value
        End Set
    End Property
    Public Property UpperSig As Boolean
        Get
            Return mUpperSig
        End Get
        Set(value As Boolean)
            mUpperSig = value
        End Set
    End Property
    Public Property LowerSig As Boolean
        Get
            Return mLowerSig
        End Get
        Set(value As Boolean)
            mLowerSig = value
        End Set
    End Property
    Public Property Center As Boolean
        Get
            Return mCenter
        End Get
        Set(value As Boolean)
            mCenter = value
        End Set
    End Property
    Public Property MICRAmount As Boolean
        Get
            Return mMICRAmount
        End Get
        Set(value As Boolean)
            mMICRAmount = value
        End Set
    End Property
    Public Property Memo As Boolean
        Get
            Return mMemo
        End Get
        Set(value As Boolean)
            mMemo = value
        End Set
    End Property
    Public Property Address As Boolean
        Get
            Return mAddress
        End Get
        Set(value As Boolean)
            mAddress = value
        End Set
    End Property

    ''' <summary>
    ''' Loaded with the other flags but placed after the memo font parameters when saved, so its
    ''' position in LoadDBParameters differs from its position here.
    ''' </summary>
    Public Property PayeeUpperCase As Boolean
        Get
            Return mPayeeUpperCase
        End Get
        Set(value As Boolean)
            mPayeeUpperCase = value
        End Set
    End Property

#End Region

#Region "Fonts"

    ''' <summary>
    ''' Font properties pass values straight through without checks. A size of 0 set here is saved
    ''' as 0 and only turns back into 8 when the row is read again through the DataRow constructor.
    ''' </summary>
    Public Property ClientNameFontName As String
        Get
            Return mClientNameFontName
        End Get
        Set(value As String)
            mClientNameFontName = value
        End Set
    End Property
    Public Property ClientNameFontStyle As Integer
        Get
            Return mClientNameFontStyle
        End Get
        Set(value As Integer)
            mClientNameFontStyle = value
        End Set
    End Property
    Public Property ClientNameFontSize As Decimal
        Get
            Return mClientNameFontSize
        End Get
        Set(value As Decimal)
            mClientNameFontSize = value
        End Set
    End Property

    Public Property ClientPhoneFontName As String
        Get
            Return mClientPhoneFontName
        End Get
        Set(value As String)
            mClientPhoneFontName = value
        End Set
    End Property
    Public Property ClientPhoneFontStyle As Integer
        Get
            Return mClientPhoneFontStyle
        End Get
        Set(value As Integer)
            mClientPhoneFontStyle = value
        End Set
    End Property
    Public Property ClientPhoneFontSize As Decimal
        Get
            Return mClientPhoneFontSize
        End Get
        Set(value As Decimal)
            mClientPhoneFontSize = value
        End Set
    End Property

    Public Property ClientAddressFontName As String
        Get
            Return mClientAddressFontName
        End Get
        Set(value As String)
            mClientAddressFontName = value
        End Set
    End Property
    Public Property ClientAddressFontStyle As Integer
        Get
            Return mClientAddressFontStyle
        End Get
        Set(value As Integer)
            mClientAddressFontStyle = value
        End Set
    End Property
    Public Property ClientAddressFontSize As Decimal
        Get
            Return mClientAddressFontSize
        End Get
        Set(value As Decimal)
            mClientAddressFontSize = value
        End Set
    End Property

    Public Property CheckNumberFontName As String
        Get
            Return mCheckNumberFontName
        End Get
        Set(value As String)
            mCheckNumberFontName = value
        End Set
    End Property
    Public Property CheckNumberFontStyle As Integer
        Get
            Return mCheckNumberFontStyle
        End Get
        Set(value As Integer)
            mCheckNumberFontStyle = value
        End Set
    End Property
    Public Property CheckNumberFontSize As Decimal
        Get
            Return mCheckNumberFontSize
        End Get
        Set(value As Decimal)
            mCheckNumberFontSize = value
        End Set
    End Property

    Public Property DateFontName As String
        Get
            Return mDateFontName
        End Get
        Set(value As String)
            mDateFontName = value
        End Set
    End Property
    Public Property DateFontStyle As Integer
        Get
            Return mDateFontStyle
        End Get
        Set(value As Integer)
            mDateFontStyle = value
        End Set
    End Property
    Public Property DateFontSize As Decimal
        Get
            Return mDateFontSize
        End Get
        Set(value As Decimal)
            mDateFontSize = value
        End Set
    End Property

    Public Property AddresseeFontName As String
        Get
            Return mAddresseeFontName
        End Get
        Set(value As String)
            mAddresseeFontName = value
        End Set
    End Property
    Public Property AddresseeFontStyle As Integer
        Get
            Return mAddresseeFontStyle
        End Get
        Set(value As Integer)
            mAddresseeFontStyle = value
        End Set
    End Property
    Public Property AddresseeFontSize As Decimal
        Get
            Return mAddresseeFontSize
        End Get
        Set(value As Decimal)
            mAddresseeFontSize = value
        End Set
    End Property

    Public Property AmountFontName As String
        Get
            Return mAmountFontName
        End Get
        Set(value As String)
            mAmountFontName = value
        End Set
    End Property
    Public Property AmountFontStyle As Integer
        Get
            Return mAmountFontStyle
        End Get
        Set(value As Integer)
            mAmountFontStyle = value
        End Set
    End Property
    Public Property AmountFontSize As Decimal
        Get
            Return mAmountFontSize
        End Get
        Set(value As Decimal)
            mAmountFontSize = value
        End Set
    End Property

    Public Property AmountTextFontName As String
        Get
            Return mAmountTextFontName
        End Get
        Set(value As String)
            mAmountTextFontName = value
        End Set
    End Property
    Public Property AmountTextFontStyle As Integer
        Get
            Return mAmountTextFontStyle
        End Get
        Set(value As Integer)
            mAmountTextFontStyle = value
        End Set
    End Property
    Public Property AmountTextFontSize As Decimal
        Get
            Return mAmountTextFontSize
        End Get
        Set(value As Decimal)
            mAmountTextFontSize = value
        End Set
    End Property

    Public Property MailingAddressFontName As String
        Get
            Return mMailingAddressFontName
        End Get
        Set(value As String)
            mMailingAddressFontName = value
        End Set
    End Property
    Public Property MailingAddressFontStyle As Integer
        Get
            Return mMailingAddressFontStyle
        End Get
        Set(value As Integer)
            mMailingAddressFontStyle = value
        End Set
    End Property
    Public Property MailingAddressFontSize As Decimal
        Get
            Return mMailingAddressFontSize
        End Get
        Set(value As Decimal)
            mMailingAddressFontSize = value
        End Set
    End Property

    Public Property MemoFontName As String
        Get
            Return mMemoFontName
        End Get
        Set(value As String)
            mMemoFontName = value
        End Set
    End Property
    Public Property MemoFontStyle As Integer
        Get
            Return mMemoFontStyle
        End Get
        Set(value As Integer)
            mMemoFontStyle = value
        End Set
    End Property
    Public Property MemoFontSize As Decimal
        Get
            Return mMemoFontSize
        End Get
        Set(value As Decimal)
            mMemoFontSize = value
        End Set
    End Property

    Public Property HeaderFontName As String
        Get
            Return mHeaderFontName
        End Get
        Set(value As String)
            mHeaderFontName = value
        End Set
    End Property
    Public Property HeaderFontStyle As Integer
        Get
            Return mHeaderFontStyle
        End Get
        Set(value As Integer)
            mHeaderFontStyle = value
        End Set
    End Property
    Public Property HeaderFontSize As Decimal
        Get
            Return mHeaderFontSize
        End Get
        Set(value As Decimal)
            mHeaderFontSize = value
        End Set
    End Property

    Public Property RowsFontName As String
        Get
            Return mRowsFontName
        End Get
        Set(value As String)
            mRowsFontName = value
        End Set
    End Property
    Public Property RowsFontStyle As Integer
        Get
            Return mRowsFontStyle
        End Get
        Set(value As Integer)
            mRowsFontStyle = value
        End Set
    End Property
    Public Property RowsFontSize As Decimal
        Get
            Return mRowsFontSize
        End Get
        Set(value As Decimal)
            mRowsFontSize = value
        End Set
    End Property

    ''' <summary>
    ''' Headers and Rows hold the text for the printed table that the Header and Rows fonts format;
    ''' both round-trip through LongVarChar parameters.
    ''' </summary>
    Public Property Headers As String
        Get
            Return mHeaders
        End Get
        Set(value As String)
            mHeaders = value
        End Set
    End Property

    Public Property Rows As String
        Get
            Return mRows
        End Get
        Set(value As String)
            mRows = value
        End Set
    End Property

    ''' <summary>
    ''' Read from a required column in the DataRow constructor, so a table without
    ''' UsePrePrintedCheckStock makes that constructor throw.
    ''' </summary>
    Public Property UsePrePrintedCheckStock As Boolean
        Get
            Return mUsePrePrintedCheckStock
        End Get
        Set(value As Boolean)
            mUsePrePrintedCheckStock = value
        End Set
    End Property


    Public Property VoidCheckAfter As Boolean
        Get
            Return mVoidCheckAfter
        End Get
        Set(value As Boolean)
            mVoidCheckAfter = value
        End Set
    End Property

    ''' <summary>
    ''' Saved through sNull with a 255-character VarChar limit, and loaded only when its own column
    ''' exists, independent of VoidCheckAfter.
    ''' </summary>
    Public Property VoidCheckAfterText As String
        Get
            Return mVoidCheckAfterText
        End Get
        Set(value As String)
            mVoidCheckAfterText = value
        End Set
    End Property

#End Region
    ''' <summary>
    ''' Return address offsets are optional on load but always sent on save, so a record from an
    ''' older table is saved with 0 for both.
    ''' </summary>
    Public Property ReturnAddressLeft As Integer
        Get
            Return mReturnAddressLeft
        End Get
        Set(value As Integer)
            mReturnAddressLeft = value
        End Set
    End Property

    Public Property ReturnAddressTop As Integer
        Get
            Return mReturnAddressTop
        End Get
        Set(value As Integer)
            mReturnAddressTop = value
        End Set
    End Property
    Public Property DoubleStrikeMICR As Boolean
        Get
            Return mDoubleStrikeMICR
        End Get
        Set(value As Boolean)
            mDoubleStrikeMICR = value
        End Set
    End Property

    ''' <summary>
    ''' The addressee and written amount offsets are four plain integers with the same rule: loaded
    ''' only when the column exists, and always saved.
    ''' </summary>
    Public Property AddresseeUpDown As Integer
        Get
            Return mAddresseeUpDown
        End Get
        Set(value As Integer)
            mAddresseeUpDown = value
        End Set
    End Property

    Public Property AddresseeLeftRight As Integer
        Get
            Return mAddresseeLeftRight
        End Get
        Set(value As Integer)
            mAddresseeLeftRight = value
        End Set
    End Property

    Public Property WrittenAmountUpDown As Integer
        Get
            Return mWrittenAmountUpDown
        End Get
        Set(value As Integer)
            mWrittenAmountUpDown = value
        End Set
    End Property
    Public Property WrittenAmountLeftRight As Integer
        Get
            Return mWrittenAmountLeftRight
        End Get
        Set(value As Integer)
            mWrittenAmountLeftRight = value
        End Set
    End Property

    ''' <summary>
    ''' Data access object handed to either constructor. Save and Delete take their own DT argument,
    ''' which hides this field inside those methods, so they use whatever object the caller passes.
    ''' </summary>
    Private DT As CaliberData.Data

    ''' <summary>
    ''' Lets list controls and string conversions show the setting by its name; a setting with no
    ''' name shows as an empty string.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mName
    End Function


    ''' <summary>
    ''' Creates a setting holding only the field initial values. ID 0 means the first Save will read
    ''' back a new ID.
    ''' </summary>
    Public Sub New(ByRef mdt As CaliberData.Data)
        DT = mdt
    End Sub

    ''' <summary>
    ''' The columns read without a guard are required. Indexing a DataRow by a column name the table
    ''' lacks throws ArgumentException, so a missing column such as PayeeUpperCase stops
    ''' construction, while the later guarded columns do not.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow, ByRef mdt As CaliberData.Data)
        DT = mdt

        mCheckSettingID = iNull(dr("CheckSettingID"))
        mName = sNull(dr("Name"))
        mIsDefault = bNull(dr("IsDefault"))
        mPosition = iNull(dr("Position"))
        mDimensions = iNull(dr("Dimensions"))
        mDY = iNull(dr("DY"))
        mLogo = bNull(dr("Logo"))
        mClientName = bNull(dr("ClientName"))
        mPhone = bNull(dr("Phone"))
        mUpperSigLine = bNull(dr("UpperSigLine"))
        mLowerSigLine = bNull(dr("LowerSigLine"))
        mUpperSig = bNull(dr("UpperSig"))
        mLowerSig = bNull(dr("LowerSig"))
        mCenter = bNull(dr("Center"))
        mMICRAmount = bNull(dr("MICRAmount"))
        mMemo = bNull(dr("Memo"))
        mAddress = bNull(dr("Address"))
        mPayeeUpperCase = bNull(dr("PayeeUpperCase"))
        mClientNameFontName = sNull(dr("ClientNameFontName"))
        mClientNameFontStyle = iNull(dr("ClientNameFontStyle"))
        ' IIf evaluates both branches, so decNull runs twice, and the Object result is converted
        ' to Decimal. Example: a stored 0 becomes 8, while 10.5 stays 10.5. The same rule repeats
        ' for every font size below.
        mClientNameFontSize = IIf(decNull(dr("ClientNameFontSize")) = 0, 8, decNull(dr("ClientNameFontSize")))
        mClientPhoneFontName = sNull(dr("ClientPhoneFontName"))
        mClientPhoneFontStyle = iNull(dr("ClientPhoneFontStyle"))
        mClientPhoneFontSize = IIf(decNull(dr("ClientPhoneFontSize")) = 0, 8, decNull(dr("ClientPhoneFontSize")))
        mClientAddressFontName = sNull(dr("ClientAddressFontName"))
        mClientAddressFontStyle = iNull(dr("ClientAddressFontStyle"))
        mClientAddressFontSize = IIf(decNull(dr("ClientAddressFontSize")) = 0, 8, decNull(dr("ClientAddressFontSize")))
        mCheckNumberFontName = sNull(dr("CheckNumberFontName"))
        mCheckNumberFontStyle = iNull(dr("CheckNumberFontStyle"))
        mCheckNumberFontSize = IIf(decNull(dr("CheckNumberFontSize")) = 0, 8, decNull(dr("CheckNumberFontSize")))
        mDateFontName = sNull(dr("DateFontName"))
        mDateFontStyle = iNull(dr("DateFontStyle"))
        mDateFontSize = IIf(decNull(dr("DateFontSize")) = 0, 8, decNull(dr("DateFontSize")))
        mAddresseeFontName = sNull(dr("AddresseeFontName"))
        mAddresseeFontStyle = iNull(dr("AddresseeFontStyle"))
        mAddresseeFontSize = IIf(decNull(dr("AddresseeFontSize")) = 0, 8, decNull(dr("AddresseeFontSize")))
        mAmountFontName = sNull(dr("AmountFontName"))
        mAmountFontStyle = iNull(dr("AmountFontStyle"))
        mAmountFontSize = IIf(decNull(dr("AmountFontSize")) = 0, 8, decNull(dr("AmountFontSize")))
        mAmountTextFontName = sNull(dr("AmountTextFontName"))
        mAmountTextFontStyle = iNull(dr("AmountTextFontStyle"))
        mAmountTextFontSize = IIf(decNull(dr("AmountTextFontSize")) = 0, 8, decNull(dr("AmountTextFontSize")))
        mMailingAddressFontName = sNull(dr("MailingAddressFontName"))
        mMailingAddressFontStyle = iNull(dr("MailingAddressFontStyle"))
        mMailingAddressFontSize = IIf(decNull(dr("MailingAddressFontSize")) = 0, 8, decNull(dr("MailingAddressFontSize")))
        mMemoFontName = sNull(dr("MemoFontName"))
        mMemoFontStyle = iNull(dr("MemoFontStyle"))
        mMemoFontSize = IIf(decNull(dr("MemoFontSize")) = 0, 8, decNull(dr("MemoFontSize")))
        mHeaderFontName = sNull(dr("HeaderFontName"))
        mHeaderFontStyle = iNull(dr("HeaderFontStyle"))
        mHeaderFontSize = IIf(decNull(dr("HeaderFontSize")) = 0, 8, decNull(dr("HeaderFontSize")))
        mRowsFontName = sNull(dr("RowsFontName"))
        mRowsFontStyle = iNull(dr("RowsFontStyle"))
        mRowsFontSize = IIf(decNull(dr("RowsFontSize")) = 0, 8, decNull(dr("RowsFontSize")))
        mHeaders = sNull(dr("Headers"))
        mRows = sNull(dr("Rows"))
        mUsePrePrintedCheckStock = bNull(dr("UsePrePrintedCheckStock"))
        ' From here each column is optional and checked with Columns.Contains; when absent, the
        ' field keeps its initializer value of 0, False or an empty string.
        If dr.Table.Columns.Contains("ReturnAddressLeft") Then mReturnAddressLeft = iNull(dr("ReturnAddressLeft"))
        If dr.Table.Columns.Contains("ReturnAddressTop") Then mReturnAddressTop = iNull(dr("ReturnAddressTop"))
        If dr.Table.Columns.Contains("DoubleStrikeMICR") Then mDoubleStrikeMICR = bNull(dr("DoubleStrikeMICR"))

        If dr.Table.Columns.Contains("AddresseeUpDown") Then mAddresseeUpDown = iNull(dr("AddresseeUpDown"))
        If dr.Table.Columns.Contains("AddresseeLeftRight") Then mAddresseeLeftRight = iNull(dr("AddresseeLeftRight"))
        If dr.Table.Columns.Contains("WrittenAmountUpDown") Then mWrittenAmountUpDown = iNull(dr("WrittenAmountUpDown"))
        If dr.Table.Columns.Contains("WrittenAmountLeftRight") Then mWrittenAmountLeftRight = iNull(dr("WrittenAmountLeftRight"))
        ' The VoidCheckAfter column is the only one whose presence is recorded, through
        ' mbHasVoidFields. VoidCheckAfterText is checked separately, so either can load without
        ' the other.
        If dr.Table.Columns.Contains("VoidCheckAfter") Then
            mVoidCheckAfter = bNull(dr("VoidCheckAfter"))
            mbHasVoidFields = True
        End If
        If dr.Table.Columns.Contains("VoidCheckAfterText") Then mVoidCheckAfterText = sNull(dr("VoidCheckAfterText"))
    End Sub


    ''' <summary>
    ''' Builds the parameters for SaveCheckSetting in an ArrayList and returns them as an
    ''' OleDbParameter array. OleDb binds parameters by position, not by name, so the order of the
    ''' Add calls must match the procedure's parameter order, and moving one line shifts every value
    ''' after it.
    ''' </summary>
    Private Function LoadDBParameters() As OleDbParameter()



        Dim p As New ArrayList
        With p
            ' The ID is sent even for a new setting, where it is 0 or less. The procedure receives
            ' it alongside the @NewID output parameter added last.
            .Add(BuildParam(OleDbType.Integer, mCheckSettingID, "@CheckSettingID", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.VarChar, mName, "@Name", ParameterDirection.Input, 200))
            .Add(BuildParam(OleDbType.Boolean, mIsDefault, "@IsDefault", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.Integer, mPosition, "@Position", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.Integer, mDimensions, "@Dimensions", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.Boolean, mLogo, "@Logo", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.Boolean, mClientName, "@ClientName", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.Boolean, mPhone, "@Phone", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.Boolean, mUpperSigLine, "@UpperSigLine", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.Boolean, mLowerSigLine, "@LowerSigLine", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.Boolean, mUpperSig, "@UpperSig", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.Boolean, mLowerSig, "@LowerSig", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.Boolean, mCenter, "@Center", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.Boolean, mMICRAmount, "@MICRAmount", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.Boolean, mMemo, "@Memo", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.Boolean, mAddress, "@Address", ParameterDirection.Input))
            ' Font names are capped at 100 characters. Sizes are held as Decimal but sent as
            ' OleDbType.Single, so a size like 10.5 passes through exactly while values with many
            ' decimal places are rounded to single precision.
            .Add(BuildParam(OleDbType.VarChar, mClientNameFontName, "@ClientNameFontName", ParameterDirection.Input, 100))
            .Add(BuildParam(OleDbType.Integer, mClientNameFontStyle, "@ClientNameFontStyle", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.[Single], mClientNameFontSize, "@ClientNameFontSize", ParameterDirection.Input))

            .Add(BuildParam(OleDbType.VarChar, mClientPhoneFontName, "@ClientPhoneFontName", ParameterDirection.Input, 100))
            .Add(BuildParam(OleDbType.Integer, mClientPhoneFontStyle, "@ClientPhoneFontStyle", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.[Single], mClientPhoneFontSize, "@ClientPhoneFontSize", ParameterDirection.Input))

            .Add(BuildParam(OleDbType.VarChar, mClientAddressFontName, "@ClientAddressFontName", ParameterDirection.Input, 100))
            .Add(BuildParam(OleDbType.Integer, mClientAddressFontStyle, "@ClientAddressFontStyle", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.[Single], mClientAddressFontSize, "@ClientAddressFontSize", ParameterDirection.Input))

            .Add(BuildParam(OleDbType.VarChar, mCheckNumberFontName, "@CheckNumberFontName", ParameterDirection.Input, 100))
            .Add(BuildParam(OleDbType.Integer, mCheckNumberFontStyle, "@CheckNumberFontStyle", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.[Single], mCheckNumberFontSize, "@CheckNumberFontSize", ParameterDirection.Input))

            .Add(BuildParam(OleDbType.VarChar, mDateFontName, "@DateFontName", ParameterDirection.Input, 100))
            .Add(BuildParam(OleDbType.Integer, mDateFontStyle, "@DateFontStyle", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.[Single], mDateFontSize, "@DateFontSize", ParameterDirection.Input))

            .Add(BuildParam(OleDbType.VarChar, mAddresseeFontName, "@AddresseeFontName", ParameterDirection.Input, 100))
            .Add(BuildParam(OleDbType.Integer, mAddresseeFontStyle, "@AddresseeFontStyle", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.[Single], mAddresseeFontSize, "@AddresseeFontSize", ParameterDirection.Input))

            .Add(BuildParam(OleDbType.VarChar, mAmountFontName, "@AmountFontName", ParameterDirection.Input, 100))
            .Add(BuildParam(OleDbType.Integer, mAmountFontStyle, "@AmountFontStyle", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.[Single], mAmountFontSize, "@AmountFontSize", ParameterDirection.Input))

            .Add(BuildParam(OleDbType.VarChar, mAmountTextFontName, "@AmountTextFontName", ParameterDirection.Input, 100))
            .Add(BuildParam(OleDbType.Integer, mAmountTextFontStyle, "@AmountTextFontStyle", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.[Single], mAmountTextFontSize, "@AmountTextFontSize", ParameterDirection.Input))

            .Add(BuildParam(OleDbType.VarChar, mMailingAddressFontName, "@MailingAddressFontName", ParameterDirection.Input, 100))
            .Add(BuildParam(OleDbType.Integer, mMailingAddressFontStyle, "@MailingAddressFontStyle", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.[Single], mMailingAddressFontSize, "@MailingAddressFontSize", ParameterDirection.Input))

            .Add(BuildParam(OleDbType.VarChar, mMemoFontName, "@MemoFontName", ParameterDirection.Input, 100))
            .Add(BuildParam(OleDbType.Integer, mMemoFontStyle, "@MemoFontStyle", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.[Single], mMemoFontSize, "@MemoFontSize", ParameterDirection.Input))

            ' PayeeUpperCase is placed here, between the memo and header fonts, unlike its
            ' position among the flags above; keep it here unless the procedure's order changes
            ' too.
            .Add(BuildParam(OleDbType.Boolean, mPayeeUpperCase, "@PayeeUpperCase", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.VarChar, mHeaderFontName, "@HeaderFontName", ParameterDirection.Input, 100))
            .Add(BuildParam(OleDbType.Integer, mHeaderFontStyle, "@HeaderFontStyle", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.[Single], mHeaderFontSize, "@HeaderFontSize", ParameterDirection.Input))

            .Add(BuildParam(OleDbType.VarChar, mRowsFontName, "@RowsFontName", ParameterDirection.Input, 100))
            .Add(BuildParam(OleDbType.Integer, mRowsFontStyle, "@RowsFontStyle", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.[Single], mRowsFontSize, "@RowsFontSize", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.LongVarChar, mHeaders, "@Headers", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.LongVarChar, mRows, "@Rows", ParameterDirection.Input))
            ' DY is sent after Headers and Rows, apart from Dimensions; this position is part of
            ' the order the procedure binds by.
            .Add(BuildParam(OleDbType.Integer, mDY, "@dy", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.Boolean, mUsePrePrintedCheckStock, "@UsePrePrintedCheckStock", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.Integer, mReturnAddressLeft, "@ReturnAddressLeft", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.Integer, mReturnAddressTop, "@ReturnAddressTop", ParameterDirection.Input))
            ' The user ID comes from gUsr in the shared globals at the moment of saving, not from
            ' any field of this object.
            .Add(BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.Integer, mAddresseeUpDown, "@AddresseeUpDown", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.Integer, mAddresseeLeftRight, "@AddresseeLeftRight", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.Integer, mWrittenAmountUpDown, "@WrittenAmountUpDown", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.Integer, mWrittenAmountLeftRight, "@WrittenAmountLeftRight", ParameterDirection.Input))
            .Add(BuildParam(OleDbType.Boolean, mVoidCheckAfter, "@VoidCheckAFter", ParameterDirection.Input))
            ' The void text is passed through sNull and capped at 255 characters.
            .Add(BuildParam(OleDbType.VarChar, sNull(mVoidCheckAfterText), "@VoidCheckAfterText", ParameterDirection.Input, 255))

            ' Output parameter for the ID assigned by the procedure. It must stay the last item,
            ' because Save reads the ID from index Length - 1.
            .Add(BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))

        End With
        ' ToArray with an element type produces an Array whose elements are OleDbParameter, which
        ' is then returned as the declared OleDbParameter array.
        Return p.ToArray(GetType(OleDbParameter))
    End Function

    ''' <summary>
    ''' Writes every field through SaveCheckSetting using the DT argument. On failure it fills eMsg,
    ''' shows a message box with it and returns False. On success it returns True, and for an
    ''' unsaved setting it also stores the new ID.
    ''' </summary>
    Public Function Save(ByRef DT As CaliberData.Data, ByRef eMsg As String) As Boolean


        ' Parameters are rebuilt on each call, so any property changed since the last Save is
        ' included, and the @NewID output always starts from 0.
        Dim OleParams() As OleDbParameter = Me.LoadDBParameters

        ' ExecuteSP receives the array by reference to its elements, so after a successful call
        ' the output parameter's Value holds what the procedure wrote.
        If Not DT.ExecuteSP("[SaveCheckSetting]", OleParams, eMsg) Then
            MsgBox(eMsg, vbExclamation, "Save Error")
            Return False
        End If

        ' Only a setting with no ID adopts the returned one; a saved setting keeps its ID.
        ' Example: a new setting with ID 0 gets @NewID 17 back and becomes 17, and a second Save
        ' then sends 17 as @CheckSettingID.
        If mCheckSettingID <= 0 Then
            mCheckSettingID = iNull(OleParams(OleParams.Length - 1).Value)
        End If


        Return True
    End Function

    ''' <summary>
    ''' Removes the setting by running DeleteObject as a SQL string through the DT argument. Unlike
    ''' Save, a failure shows no message box; the caller gets False and the text in eMsg. The
    ''' object's ID is not cleared afterwards.
    ''' </summary>
    Public Function Delete(ByRef DT As CaliberData.Data, ByRef eMsg As String) As Boolean

        Dim strDel As String = ""

        ' All three arguments are integers joined into the text, so the statement holds only
        ' digits and separators. iNull is given 1 as a second argument for both the ID and the
        ' user ID.
        strDel = "EXEC DeleteObject " & 20 & ", " & iNull(mCheckSettingID, 1) & ", " & iNull(gUsr.RefID, 1)
        If Not DT.ExecuteSQL(strDel, eMsg) Then
            Return False
        End If

        Return True
    End Function

End Class
