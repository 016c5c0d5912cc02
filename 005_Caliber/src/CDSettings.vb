' Holds one set of check settings (check name, address, tax IDs, phone number, layout choice and
' two signer IDs), read from the database when the object is built and written back by Save. The
' constructor runs LoadCDSettings and copies row values into private fields. The properties read
' and change those fields with no checks. Save sends every field, plus the current user's RefID,
' to SaveCDSettings through LoadDBParams. Nothing is reloaded after Save, so database changes made
' elsewhere are seen only by a new instance.
Imports AlmeVo.xNullFunctions
Imports AlmeVo.BuildParam

Public Class CDSettings
    Private mCheckName As String = ""
    Private mAddress1 As String = ""
    Private mAddress2 As String = ""
    Private mCity As String = ""
    Private mState As String = ""
    Private mZip As String = ""
    Private mCountry As String = ""
    ''' <summary>
    ''' These initial values stand when LoadCDSettings returns no row: every string is empty, the
    ''' default layout is on and every ID is zero.
    ''' </summary>
    Private mUseDefaultCheckLayout As Boolean = True
    Private mCheckLayoutID As Integer = 0
    Private mTaxIDNumber As String = ""
    Private mStateTaxID As String = ""
    Private mPhoneNumber As String = ""
    Private mFirstSignerID As Integer = 0
    Private mSecondSignerID As Integer = 0

    Public Sub New()

        Dim Query As String = ""

        Query = "EXEC [LoadCDSettings]"
        Dim dsFill As New DataSet

        ' Results go into a table named "CDS", and the loop below reads it by that same name, so
        ' renaming one without the other breaks the lookup.
        Globals.DT.SelectFill(Query, "CDS", dsFill, "")

        ' Each row overwrites the same fields, so with several rows the last one wins; with none,
        ' the initial values stay.
        For Each dr As DataRow In dsFill.Tables("CDS").Rows

            mCheckName = sNull(dr.Item("CheckName"), 0, True)
            mAddress1 = sNull(dr.Item("Address1"), 0, True)
            mAddress2 = sNull(dr.Item("Address2"), 0, True)
            mCity = sNull(dr.Item("City"), 0, True)
            mState = sNull(dr.Item("State"), 0, True)
            mZip = sNull(dr.Item("Zip"), 0, True)
            mCountry = sNull(dr.Item("Country"), 0, True)
            ' The columns are UseDefaultCheckSettings and CheckSettingID, though the fields and
            ' the Save parameters use the CheckLayout names.
            mUseDefaultCheckLayout = bNull(dr.Item("UseDefaultCheckSettings"), 0, True)
            mCheckLayoutID = iNull(dr.Item("CheckSettingID"), 0, True)
            mTaxIDNumber = sNull(dr.Item("TaxIDNumber"), 0, True)
            mStateTaxID = sNull(dr.Item("StateTaxID"), 0, True)
            mPhoneNumber = sNull(dr.Item("PhoneNumber"), 0, True)

            ' The signer columns are read only when the result set has a FirstSignerID column;
            ' otherwise both signer IDs stay 0 and Save sends 0 for them.
            If dr.Table.Columns.Contains("FirstSignerID") Then
                mFirstSignerID = iNull(dr.Item("FirstSignerID"), 0, True)
                mSecondSignerID = iNull(dr.Item("SecondSignerID"), 0, True)
            End If

        Next

    End Sub



#Region "Property Procedures"

    Public Property Address1 As String
        Get
            Return mAddress1
        End Get
        Set(ByVal value As String)
            mAddress1 = value
        End Set
    End Property


    Public Property Address2 As String
        Get
            Return mAddress2
        End Get
        Set(ByVal value As String)
            mAddress2 = value
        End Set
    End Property


    Public Property City As String
        Get
            Return mCity
        End Get
        Set(ByVal value As String)
            mCity = value
        End Set
    End Property

    Public Property CheckName As String
        Get
            Return mCheckName
        End Get
        Set(ByVal value As String)
            mCheckName = value
        End Set
    End Property

    Public Property State As String
        Get
            Return mState
        End Get
        Set(ByVal value As String)
            mState = value
        End Set
    End Property


    Public Property Zip As String
        Get
            Return mZip
        End Get
        Set(ByVal value As String)
            mZip = value
        End Set
    End Property


    Public Property Country As String
        Get
            Return mCountry
        End Get
        Set(ByVal value As String)
            mCountry = value
        End Set
    End Property


    Public Property UseDefaultCheckLayout As Boolean
        Get
            Return mUseDefaultCheckLayout
        End Get
        Set(ByVal value As Boolean)
            mUseDefaultCheckLayout = value
        End Set
    End Property


    Public Property CheckLayoutID As Integer
        Get
            Return mCheckLayoutID
        End Get
        Set(ByVal value As Integer)
            mCheckLayoutID = value
        End Set
    End Property


    Public Property PhoneNumber As String
        Get
            Return mPhoneNumber
        End Get
        Set(ByVal value As String)
            mPhoneNumber = value
        End Set
    End Property

    Public Property TaxIDNumber As String
        Get
            Return mTaxIDNumber
        End Get
        Set(ByVal value As String)
            mTaxIDNumber = value
        End Set
    End Property

    Public Property StateTaxID As String
        Get
            Return mStateTaxID
        End Get
        Set(ByVal value As String)
            mStateTaxID = value
        End Set
    End Property

    ''' <summary>
    ''' Stays 0 unless the loaded result set had a FirstSignerID column.
    ''' </summary>
    Public Property FirstSignerID As Integer
        Get
            Return mFirstSignerID
        End Get
        Set(ByVal value As Integer)
            mFirstSignerID = value
        End Set
    End Property


    Public Property SecondSignerID As Integer
        Get
            Return mSecondSignerID
        End Get
        Set(ByVal value As Integer)
            mSecondSignerID = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Returns False in two ways. If building the parameters or running SaveCDSettings throws,
    ''' erMsg gets the exception message. If ExecuteSP returns False, erMsg keeps whatever ExecuteSP
    ''' left in it. The fields are not changed in either case.
    ''' </summary>
    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            If Not Globals.DT.ExecuteSP("[SaveCDSettings]", LoadDBParams(), erMsg) Then
                Return False
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' OleDb binds parameters by position rather than by name, so this order must match the
    ''' parameter order of SaveCDSettings; inserting or moving an entry shifts every later value
    ''' onto the wrong parameter.
    ''' </summary>
    Private Function LoadDBParams() As OleDb.OleDbParameter()

        Dim plist As New ArrayList

        ' @UserID is not one of the stored fields: it is read from
        ' SharedObjects.Globals.gUsr.RefID each time the list is built, so it is the user who is
        ' logged in when Save runs, not the one present when the settings were loaded.
        plist.AddRange(New Object() {
        BuildParam(OleDb.OleDbType.LongVarChar, mAddress1, "@Address1", ParameterDirection.Input, 0),
        BuildParam(OleDb.OleDbType.LongVarChar, mAddress2, "@Address2", ParameterDirection.Input, 0),
        BuildParam(OleDb.OleDbType.VarChar, mCity, "@City", ParameterDirection.Input, 255),
        BuildParam(OleDb.OleDbType.VarChar, mState, "@State", ParameterDirection.Input, 2),
        BuildParam(OleDb.OleDbType.VarChar, mZip, "@Zip", ParameterDirection.Input, 50),
        BuildParam(OleDb.OleDbType.LongVarChar, mCheckName, "@Checkname", ParameterDirection.Input, 0),
        BuildParam(OleDb.OleDbType.VarChar, mCountry, "@Country", ParameterDirection.Input, 255),
        BuildParam(OleDb.OleDbType.Boolean, mUseDefaultCheckLayout, "@UseDefaultCheckLayout", ParameterDirection.Input, 0),
        BuildParam(OleDb.OleDbType.Integer, mCheckLayoutID, "@CheckLayoutID", ParameterDirection.Input, 0),
        BuildParam(OleDb.OleDbType.VarChar, mTaxIDNumber, "@TaxIDNumber", ParameterDirection.Input, 50),
        BuildParam(OleDb.OleDbType.VarChar, mStateTaxID, "@StateTaxID", ParameterDirection.Input, 40),
        BuildParam(OleDb.OleDbType.VarChar, mPhoneNumber, "@PhoneNumber", ParameterDirection.Input, 50),
        BuildParam(OleDb.OleDbType.Integer, mFirstSignerID, "@FirstSignerID", ParameterDirection.Input, 0),
        BuildParam(OleDb.OleDbType.Integer, mSecondSignerID, "@SecondSignerID", ParameterDirection.Input, 0),
        BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, 0)
        })

        ' Passing the element type makes ToArray return an OleDbParameter array rather than an
        ' Object array, matching this function's return type.
        Return plist.ToArray(GetType(OleDb.OleDbParameter))

    End Function


End Class
