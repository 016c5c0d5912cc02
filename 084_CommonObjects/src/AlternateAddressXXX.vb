' Models a contact's alternate address on top of the AddressXXX fields. It adds its own key, the
' owning contact, default and same-as-unit flags, and a yearly active window kept as two
' "month|day" strings. Objects come from the parameterless constructor, marked New, or from a
' DataRow. Save packs every field into OleDb parameters for SaveContactAlternateAddress, takes a
' generated key from the trailing output parameter and marks the object NoChange. Delete sends a
' DeleteObject command built as text, and Start and End turn the window into readable text.
Imports AlmeVo
Imports SharedObjects

Imports System.Data.OleDb

Public Class AlternateAddressXXX
    Inherits AddressXXX

#Region "Properties"

    Private mAddressID As Integer
    Property AddressID As Integer
        Get
            Return mAddressID
        End Get
        Set(value As Integer)
            mAddressID = value
        End Set
    End Property

    Private mContactID As Integer
    Property ContactID As Integer
        Get
            Return mContactID
        End Get
        Set(value As Integer)
            mContactID = value
        End Set
    End Property

    Private mIsDefault As Boolean
    Property IsDefault As Boolean
        Get
            Return mIsDefault
        End Get
        Set(value As Boolean)
            mIsDefault = value
        End Set
    End Property

    Private mSameAsUnit As Boolean
    Property SameAsUnit As Boolean
        Get
            Return mSameAsUnit
        End Get
        Set(value As Boolean)
            mSameAsUnit = value
        End Set
    End Property

    ''' <summary>
    ''' Holds a zero-based month and a zero-based day joined by a bar. When both window fields are
    ''' "0|0", Start and End treat the address as having no window.
    ''' </summary>
    Private mMonthDayStart As String = "0|0"
    Property MonthDayStart As String
        Get
            Return mMonthDayStart
        End Get
        Set(value As String)
            mMonthDayStart = value
        End Set
    End Property

    Private mMonthDayEnd As String = "0|0"
    Property MonthDayEnd As String
        Get
            Return mMonthDayEnd
        End Get
        Set(value As String)
            mMonthDayEnd = value
        End Set
    End Property

    ''' <summary>
    ''' The DataRow constructor never sets this, so loaded objects keep the 0 given here. Within
    ''' this class, only the parameterless constructor and Save change it.
    ''' </summary>
    Private mObjectState As ObjectStates = 0
    Property ObjectState As ObjectStates
        Get
            Return mObjectState
        End Get
        Set(value As ObjectStates)
            mObjectState = value
        End Set
    End Property

    ReadOnly Property AddressOnOneLine As String
        Get
            ' The unit and Address2 commas appear only when those parts are non-empty. Country
            ' is dropped when empty or "USA" or "United States" in any case: "12 Main St, Apt 4,
            ' Springfield, IL  62701"; any other follows the zip as "  Canada".
            Return Me.Address1 & IIf(Me.UnitNumber <> "", ", ", "") & Me.UnitNumber & IIf(Me.Address2 <> "", ", ", "") & Me.Address2 & ", " & Me.City & ", " & Me.State & "  " & Me.Zip & IIf(Me.Country = "" Or Me.Country.ToLower = "usa" Or Me.Country.ToLower = "united states", "", "  " & Me.Country)
        End Get
    End Property

    ReadOnly Property Start As String
        Get
            Dim mds() As String = mMonthDayStart.Split("|")
            ' Both parts are stored zero-based, so 1 is added to each: "5|14" gives Choose(6, ...)
            ' = "June" and day 15, so the result is "June 15". A month index outside 0–11 makes
            ' Choose return Nothing, which leaves only a space and the day.
            Dim m As String = Microsoft.VisualBasic.Choose(CDbl(mds(0)) + 1, "January", "February", "March", "April", "May", "June", "July", "August", "September", "October", "November", "December")
            Dim d As Integer = iNull((CDbl(mds(1)) + 1), 0)
            Dim rVal As String = m & " " & d
            ' The result is blanked only when both fields are "0|0". An unset start beside a set
            ' end still reads "January 1".
            If mMonthDayStart = "0|0" And mMonthDayEnd = "0|0" Then
                rVal = ""
            End If
            Return rVal
        End Get
    End Property

    ReadOnly Property [End] As String
        Get
            ' Uses the same conversion as Start on MonthDayEnd, so "11|30" gives "December 31". It
            ' is blanked by the same test on both fields.
            Dim mds() As String = mMonthDayEnd.Split("|")
            Dim m As String = Microsoft.VisualBasic.Choose(CDbl(mds(0)) + 1, "January", "February", "March", "April", "May", "June", "July", "August", "September", "October", "November", "December")
            Dim d As Integer = iNull((CDbl(mds(1)) + 1), 0)
            Dim rVal As String = m & " " & d
            If mMonthDayStart = "0|0" And mMonthDayEnd = "0|0" Then
                rVal = ""
            End If
            Return rVal
        End Get
    End Property

#End Region

#Region "Methods"

    ' Brand new, so put it in an Add State
    Public Sub New()
        mObjectState = ObjectStates.New
    End Sub

    Public Sub New(ByVal dr As DataRow)
        mAddressID = iNull(dr("AddressID"))
        Me.UnitNumber = sNull(dr("UnitNumber"))
        Me.Address1 = sNull(dr("Address1"))
        Me.Address2 = sNull(dr("Address2"))
        Me.City = sNull(dr("City"))
        Me.State = sNull(dr("State"))
        Me.Zip = sNull(dr("ZipCode"))
        Me.Country = sNull(dr("Country"))
        mContactID = iNull(dr("ContactID"))
        mIsDefault = bNull(dr("IsDefault"))
        mSameAsUnit = bNull(dr("SameAsUnit"))
        mMonthDayStart = sNull(dr("MonthDayStart"))
        mMonthDayEnd = sNull(dr("MonthDayEnd"))
    End Sub

    Private Function LoadDBParameters() As OleDbParameter()
        ' OleDb binds parameters by position, so this order must follow the stored procedure's
        ' parameter list. @NewID must stay last because Save reads the generated key from the
        ' final array slot.
        Dim pList As New ArrayList
        pList.Add(BuildParam(OleDbType.Integer, mAddressID, "@AddressID"))
        pList.Add(BuildParam(OleDbType.Integer, mContactID, "@ContactID"))
        pList.Add(BuildParam(OleDbType.VarChar, sNull(Me.UnitNumber), "@UnitNumber", ParameterDirection.Input, 50))
        pList.Add(BuildParam(OleDbType.VarChar, sNull(Me.Address1), "@Address1", ParameterDirection.Input, 100))
        pList.Add(BuildParam(OleDbType.VarChar, sNull(Me.Address2), "@Address2", ParameterDirection.Input, 100))
        pList.Add(BuildParam(OleDbType.VarChar, sNull(Me.City), "@City", ParameterDirection.Input, 100))
        pList.Add(BuildParam(OleDbType.VarChar, sNull(Me.State), "@State", ParameterDirection.Input, 50))
        pList.Add(BuildParam(OleDbType.VarChar, sNull(Me.Zip), "@ZipCode", ParameterDirection.Input, 50))
        pList.Add(BuildParam(OleDbType.VarChar, sNull(Me.Country), "@Country", ParameterDirection.Input, 100))
        pList.Add(BuildParam(OleDbType.Boolean, bNull(mIsDefault), "@IsDefault"))
        pList.Add(BuildParam(OleDbType.Boolean, bNull(mSameAsUnit), "@SameAsUnit"))
        pList.Add(BuildParam(OleDbType.VarChar, sNull(mMonthDayStart), "@MonthDayStart", ParameterDirection.Input, 50))
        pList.Add(BuildParam(OleDbType.VarChar, sNull(mMonthDayEnd), "@MonthDayEnd", ParameterDirection.Input, 50))
        pList.Add(BuildParam(OleDbType.Integer, gUsr.RefID, "@EmployeeID"))
        pList.Add(BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
        LoadDBParameters = pList.ToArray(GetType(OleDbParameter))
    End Function

    Public Function Save(ByRef eMsg As String) As Boolean
        Dim pList As OleDbParameter() = LoadDBParameters()
        If Not DT.ExecuteSP("SaveContactAlternateAddress", pList, eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        End If
        ' Only a record with a zero or negative key takes the output @NewID; an existing AddressID
        ' is kept. If the call fails, the message box shows, False is returned, and neither the
        ' key nor ObjectState changes.
        If mAddressID <= 0 Then
            mAddressID = iNull(pList(pList.Length - 1).Value)
        End If
        mObjectState = ObjectStates.NoChange
        Return True
    End Function

    Public Function Delete(ByRef eMsg As String) As Boolean
        Dim sqlStr As String = ""
        ' The command text is built from three integers: the object type, this AddressID and the
        ' current user's RefID. Unlike Save, Delete shows no message box and leaves ObjectState
        ' and AddressID untouched. The caller only gets eMsg on failure.
        sqlStr = "EXEC DeleteObject " & iNull(ObjectTypes.ContactAlternateAddress, 1) & ", " & iNull(mAddressID, 1) & ", " & iNull(gUsr.RefID, 1)
        If Not DT.ExecuteSQL(sqlStr, eMsg) Then
            Return False
        End If
        Return True
    End Function
#End Region

End Class
