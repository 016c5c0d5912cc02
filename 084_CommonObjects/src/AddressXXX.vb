' Holds one postal address, loaded from a database row or from separate parts, and turns it into
' multi-line, single-line or five-line text, then saves it through a stored procedure. Save gets
' its parameter list from LoadDBParams, runs it, and reads the stored address ID back from the
' last parameter, so that output parameter has to stay last in the list. The setters for
' IsDeleted, the street lines, city, state, zip and country raise mChanged when the new value
' differs. The setters for Name, InCareOf, UnitNumber, RefID and RefType do not.
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects

Public Class AddressXXX

    ''' <summary>
    ''' Text fields start as "" because every formatting method below tests for "" to decide whether
    ''' to include a part.
    ''' </summary>
    Private mUnitNumber As String = ""
    Private mName As String = ""
    Private mInCareOf As String = ""
    Private mAddress1 As String = ""
    Private mAddress2 As String = ""
    Private mCity As String = ""
    Private mState As String = ""
    Private mZip As String = ""
    Private mCountry As String = ""
    Private mRefID As Integer = 0
    Private mRefType As ObjectTypes = ObjectTypes.User

    Private mAddressID As Integer = 0
    Private mChanged As Boolean = False
    Private mIsDeleted As Boolean = False

    Public Sub New()

    End Sub

    ''' <summary>
    ''' InCareOf is the only optional column; a row missing any other column named here makes the
    ''' DataRow indexer throw. Name is never read from the row, so it stays "".
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)

        mRefID = AlmeVo.xNullFunctions.iNull(dr("RefID"), 0, True)
        ' The integer read from the row is converted to the ObjectTypes enum.
        mRefType = AlmeVo.xNullFunctions.iNull(dr("RefType"), 0, True)

        mAddressID = AlmeVo.xNullFunctions.iNull(dr("AddressID"), 0, True)
        If dr.Table.Columns.Contains("InCareOf") Then
            mInCareOf = AlmeVo.xNullFunctions.sNull(dr("InCareOf"), 0, True)
        End If
        mUnitNumber = AlmeVo.xNullFunctions.sNull(dr("UnitNumber"), 0, True)
        mAddress1 = AlmeVo.xNullFunctions.sNull(dr("Address1"), 0, True)
        mAddress2 = AlmeVo.xNullFunctions.sNull(dr("Address2"), 0, True)
        mCity = AlmeVo.xNullFunctions.sNull(dr("City"), 0, True)
        mState = AlmeVo.xNullFunctions.sNull(dr("State"), 0, True)
        mZip = AlmeVo.xNullFunctions.sNull(dr("ZipCode"), 0, True)
        mCountry = AlmeVo.xNullFunctions.sNull(dr("Country"), 0, True)

    End Sub

    ''' <summary>
    ''' Assigns the fields directly, so mChanged stays False. Name, InCareOf and the ID fields keep
    ''' their defaults.
    ''' </summary>
    Public Sub New(ByVal sUnitNumber As String, ByVal sAddress1 As String, ByVal sAddress2 As String,
                   ByVal sCity As String, ByVal sState As String, ByVal sZip As String,
                   sCountry As String)

        mUnitNumber = sUnitNumber
        mAddress1 = sAddress1
        mAddress2 = sAddress2
        mCity = sCity
        mState = sState
        mZip = sZip
        mCountry = sCountry

    End Sub

    Public Property RefID As Integer
        Get
            Return mRefID
        End Get
        Set(value As Integer)
            mRefID = value
        End Set
    End Property

    Public Property RefType As ObjectTypes
        Get
            Return mRefType
        End Get
        Set(value As ObjectTypes)
            mRefType = value
        End Set
    End Property

    Public Property IsDeleted As Boolean
        Get
            Return mIsDeleted
        End Get
        Set(ByVal Value As Boolean)
            ' The flag is raised only on a real change; setting the same value again leaves it as
            ' it was.
            If (mIsDeleted <> Value) Then mChanged = True
            mIsDeleted = Value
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

    Public Property InCareOf As String
        Get
            Return mInCareOf
        End Get
        Set(value As String)
            mInCareOf = value
        End Set
    End Property

    Public Property UnitNumber As String
        Get
            Return mUnitNumber
        End Get
        Set(ByVal Value As String)
            mUnitNumber = Value
        End Set
    End Property

    Public Property Address1 As String
        Get
            Return mAddress1
        End Get
        Set(ByVal Value As String)
            If (mAddress1 <> Value) Then mChanged = True
            mAddress1 = Value
        End Set
    End Property

    Public Property Address2 As String
        Get
            Return mAddress2
        End Get
        Set(ByVal Value As String)
            If (mAddress2 <> Value) Then mChanged = True
            mAddress2 = Value
        End Set
    End Property

    Public Property City As String
        Get
            Return mCity
        End Get
        Set(ByVal Value As String)
            If (mCity <> Value) Then mChanged = True
            mCity = Value
        End Set
    End Property

    Public Property State As String
        Get
            Return mState
        End Get
        Set(ByVal Value As String)
            If (mState <> Value) Then mChanged = True
            mState = Value
        End Set
    End Property

    Public Property Zip As String
        Get
            Return mZip
        End Get
        Set(ByVal Value As String)
            If (mZip <> Value) Then mChanged = True
            mZip = Value
        End Set
    End Property

    Public Property Country As String
        Get
            Return mCountry
        End Get
        Set(ByVal Value As String)
            If (mCountry <> Value) Then mChanged = True
            mCountry = Value
        End Set
    End Property

    ''' <summary>
    ''' Example: Address1 "12 Main St", unit "4B", city "Springfield", state "IL", zip "62701",
    ''' country "USA" gives "12 Main St, 4B" CRLF "Springfield, IL  62701".
    ''' </summary>
    Public Overrides Function ToString() As String

        Dim strTemp As String = ""

        strTemp = mAddress1
        If mUnitNumber <> "" Then strTemp += (", " + mUnitNumber)
        ' The line break is added only if a street or unit was written, so an address with only a
        ' city does not start with a blank line.
        If strTemp <> "" Then strTemp += vbCrLf

        If mAddress2 <> "" Then strTemp += (mAddress2 + vbCrLf)

        If (mCity <> "") Then strTemp += (mCity)

        If (mState <> "") Then
            If mCity <> "" Then strTemp += ", "
            strTemp += (mState)
        End If

        If (mZip <> "") Then
            ' Two spaces separate the zip from the city or state, and are added only when one of
            ' them is present.
            If (mCity <> "") Or (mState <> "") Then strTemp += ("  ")
            strTemp += (mZip)
        End If

        ' The country goes on its own last line unless it is "usa", "united states" or "united
        ' states of america", compared in lowercase.
        If (mCountry <> "") And (Me.Country.ToLower <> "usa") And (Me.Country.ToLower <> "united states") And (Me.Country.ToLower <> "united states of america") Then strTemp += (vbCrLf + mCountry)


        ToString = strTemp

    End Function

    ''' <summary>
    ''' Replaces each CRLF from ToString with ", ", so the example above becomes "12 Main St, 4B,
    ''' Springfield, IL  62701".
    ''' </summary>
    Public ReadOnly Property OneLine As String
        Get
            Dim sTemp As String
            sTemp = ToString()
            Return sTemp.Replace(vbCrLf, ", ")
        End Get
    End Property

    Private Function LoadDBParams() As OleDb.OleDbParameter()

        Dim [paramArray] As New ArrayList
        [paramArray].Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mAddressID, "@AddressID", ParameterDirection.Input, 0))
        [paramArray].Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mRefType, "@RefType", ParameterDirection.Input, 0))
        [paramArray].Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mRefID, "@RefID", ParameterDirection.Input, 0))
        [paramArray].Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mUnitNumber, "@UnitNumber", ParameterDirection.Input, 50))
        [paramArray].Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mAddress1, "@Address1", ParameterDirection.Input, 200))
        [paramArray].Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mAddress2, "@Address2", ParameterDirection.Input, 200))
        [paramArray].Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mCity, "@City", ParameterDirection.Input, 200))
        [paramArray].Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mState, "@State", ParameterDirection.Input, 200))
        [paramArray].Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mZip, "@ZipCode", ParameterDirection.Input, 200))
        [paramArray].Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mCountry, "@Country", ParameterDirection.Input, 200))
        [paramArray].Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsDeleted, "@IsDeleted", ParameterDirection.Input, 0))
        ' The user who made the save is taken from gUsr.RefID, not from this object.
        [paramArray].Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))

        'output
        [paramArray].Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))

        Return [paramArray].ToArray(GetType(OleDb.OleDbParameter))

    End Function

    Public Function Save(ByRef erMsg As String) As Boolean

        Try

            Dim params() As OleDb.OleDbParameter = LoadDBParams()

            ' When ExecuteSP returns False, Save returns False and mAddressID keeps its old value.
            If DT.ExecuteSP("[SaveAddress]", params, erMsg) Then
                'get the output parameter(s)
                Dim opIndex As Integer = params.Length - 1
                ' The output parameter is the last element that LoadDBParams added.
                mAddressID = xNullFunctions.iNull(params(opIndex).Value)
            Else
                Return False
            End If

        Catch ex As Exception
            ' Exceptions are not passed on: the message goes to erMsg and the caller only sees
            ' False.
            erMsg = ex.Message
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Gives the street part only, in the order Address1, Address2, unit. This differs from
    ''' ToString, which puts the unit right after Address1.
    ''' </summary>
    Public Function GetOneLineShort() As String

        Return mAddress1 & IIf(mAddress2 <> "", ", " + mAddress2, "") & IIf(mUnitNumber <> "", ", " + mUnitNumber, "")

    End Function

    ''' <summary>
    ''' Fills slots in this order: name, "c/o" line, Address1 with the unit, Address2, then a
    ''' city/state/zip/country line. The most that can be filled is five, because the unit joins
    ''' Address1 or takes its place, so the index never passes 4.
    ''' </summary>
    Public Sub Get5Lines(ByRef line1 As String, ByRef line2 As String, ByRef line3 As String, ByRef line4 As String, ByRef line5 As String)

        Dim linesArr(4) As String
        Dim currLineIndex As Integer = 0
        Dim lastLine As String = ""
        If mName <> "" Then
            linesArr(currLineIndex) = mName
            currLineIndex += 1
        End If

        If mInCareOf <> "" Then
            linesArr(currLineIndex) = "c/o " + mInCareOf
            currLineIndex += 1
        End If

        If mAddress1 <> "" Then
            linesArr(currLineIndex) = mAddress1
            currLineIndex += 1
        End If

        If mUnitNumber <> "" Then
            If mAddress1 <> "" Then
                ' currLineIndex - 1 points to the Address1 line written just above, so the unit is
                ' appended to it.
                linesArr(currLineIndex - 1) += ", " + mUnitNumber
            Else
                linesArr(currLineIndex) = mUnitNumber
                currLineIndex += 1
            End If
        End If

        If mAddress2 <> "" Then
            linesArr(currLineIndex) = mAddress2
            currLineIndex += 1
        End If

        lastLine = mCity

        If (mState <> "") Then
            If mCity <> "" Then lastLine += ", "
            lastLine += (mState)
        End If

        If (mZip <> "") Then
            If lastLine <> "" Then lastLine += ("  ")
            lastLine += (mZip)
        End If

        ' Unlike ToString, the country is always included here, US spellings too, after two spaces
        ' on the same line.
        If (mCountry <> "") Then
            If lastLine <> "" Then lastLine += ("  ")
            lastLine += (mCountry)
        End If

        ' If city, state, zip and country are all empty, no last line is written and that slot
        ' stays unfilled.
        If lastLine <> "" Then linesArr(currLineIndex) = lastLine

        ' Each slot, including unfilled Nothing ones, is passed through sNull before being
        ' returned.
        line1 = AlmeVo.xNullFunctions.sNull(linesArr(0), 0, True)
        line2 = AlmeVo.xNullFunctions.sNull(linesArr(1), 0, True)
        line3 = AlmeVo.xNullFunctions.sNull(linesArr(2), 0, True)
        line4 = AlmeVo.xNullFunctions.sNull(linesArr(3), 0, True)
        line5 = AlmeVo.xNullFunctions.sNull(linesArr(4), 0, True)

    End Sub


End Class
