' Holds one insurance policy record that is attached to another object through RefType and RefID.
' It is filled from a DataRow, saved through the SaveInsurance stored procedure and removed
' through DeleteObject. Save turns the current field values into an ordered parameter array and,
' for a new record, reads the generated key back from the last parameter. Expiration is a display
' string that the ExpirationDate setter and the DataRow constructor keep in step with
' mExpirationDate.
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports SharedObjects

Public Class Insurance

    Private mInsuranceID As Integer
    Private mName As String = ""
    ''' <summary>
    ''' Together with mRefID this identifies the owning object; both are sent to SaveInsurance as
    ''' plain integers.
    ''' </summary>
    Private mRefType As Enums.ObjectTypes
    Private mRefID As Integer
    Private mInsuranceCompany As String = ""
    Private mPolicyNumber As String = ""
    Private mBeginDate As Date
    Private mExpirationDate As Date
    ''' <summary>
    ''' Display text for the expiration. It is derived from mExpirationDate but can also be set
    ''' directly through Expiration.
    ''' </summary>
    Private mExpiration As String = ""
    Private mAmount As Decimal
    Private mDeductible As Decimal
    Private mHoldPaymentsOnExpiration As Boolean
    Private mInsuranceTypeID As Integer
    Private mInsuranceType As String = ""
    Private mNotes As String = ""
    Private mAgentName As String = ""
    Private mAgentCompanyName As String = ""
    Private mAddress1 As String = ""
    Private mAddress2 As String = ""
    Private mCity As String = ""
    Private mState As String = ""
    Private mZipCode As String = ""
    Private mCountry As String = ""
    Private mPhone As String = ""
    Private mFax As String = ""
    Private mCell As String = ""
    Private mEmail As String = ""
    Private mMgmtCoAdditionalInsured As Boolean
    Private mResale As Boolean

    Private mparams() As OleDb.OleDbParameter

    Public Property InsuranceID() As Integer
        Get
            Return mInsuranceID
        End Get
        Set(value As Integer)
            mInsuranceID = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(value As String)
            mName = value
        End Set
    End Property

    Public Property RefType() As Enums.ObjectTypes
        Get
            Return mRefType
        End Get
        Set(value As Enums.ObjectTypes)
            mRefType = value
        End Set
    End Property

    Public Property RefID() As Integer
        Get
            Return mRefID
        End Get
        Set(value As Integer)
            mRefID = value
        End Set
    End Property

    Public Property InsuranceCompany() As String
        Get
            Return mInsuranceCompany
        End Get
        Set(value As String)
            mInsuranceCompany = value
        End Set
    End Property

    Public Property PolicyNumber() As String
        Get
            Return mPolicyNumber
        End Get
        Set(value As String)
            mPolicyNumber = value
        End Set
    End Property

    Public Property BeginDate() As Date
        Get
            Return mBeginDate
        End Get
        Set(value As Date)
            mBeginDate = value
        End Set
    End Property

    Public Property ExpirationDate() As Date
        Get
            Return mExpirationDate
        End Get
        Set(value As Date)
            mExpirationDate = value
            ' Dates at or below the value of dNull(Nothing, 0) count as having no expiration and
            ' show the placeholder text instead of a short date.
            If mExpirationDate <= dNull(Nothing, 0) Then
                mExpiration = "[no expiration date]"
            Else
                mExpiration = value.ToShortDateString
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting this does not change mExpirationDate, and a later ExpirationDate assignment
    ''' overwrites whatever was set here.
    ''' </summary>
    Public Property Expiration() As String
        Get
            Return mExpiration
        End Get
        Set(value As String)
            mExpiration = value
        End Set
    End Property

    Public Property Amount() As Decimal
        Get
            Return mAmount
        End Get
        Set(value As Decimal)
            mAmount = value
        End Set
    End Property

    Public Property Deductible() As Decimal
        Get
            Return mDeductible
        End Get
        Set(value As Decimal)
            mDeductible = value
        End Set
    End Property

    Public Property HoldPaymentsOnExpiration() As Boolean
        Get
            Return mHoldPaymentsOnExpiration
        End Get
        Set(value As Boolean)
            mHoldPaymentsOnExpiration = value
        End Set
    End Property

    Public Property InsuranceTypeID() As Integer
        Get
            Return mInsuranceTypeID
        End Get
        Set(value As Integer)
            mInsuranceTypeID = value
        End Set
    End Property

    Public Property InsuranceType() As String
        Get
            Return mInsuranceType
        End Get
        Set(value As String)
            mInsuranceType = value
        End Set
    End Property

    Public Property Notes() As String
        Get
            Return mNotes
        End Get
        Set(value As String)
            mNotes = value
        End Set
    End Property

    Public Property AgentName() As String
        Get
            Return mAgentName
        End Get
        Set(value As String)
            mAgentName = value
        End Set
    End Property

    Public Property AgentCompanyName() As String
        Get
            Return mAgentCompanyName
        End Get
        Set(value As String)
            mAgentCompanyName = value
        End Set
    End Property

    Public Property Address1() As String
        Get
            Return mAddress1
        End Get
        Set(value As String)
            mAddress1 = value
        End Set
    End Property

    Public Property Address2() As String
        Get
            Return mAddress2
        End Get
        Set(value As String)
            mAddress2 = value
        End Set
    End Property

    Public Property City() As String
        Get
            Return mCity
        End Get
        Set(value As String)
            mCity = value
        End Set
    End Property

    Public Property State() As String
        Get
            Return mState
        End Get
        Set(value As String)
            mState = value
        End Set
    End Property

    Public Property ZipCode() As String
        Get
            Return mZipCode
        End Get
        Set(value As String)
            mZipCode = value
        End Set
    End Property

    Public Property Country() As String
        Get
            Return mCountry
        End Get
        Set(value As String)
            mCountry = value
        End Set
    End Property

    Public Property Phone() As String
        Get
            Return mPhone
        End Get
        Set(value As String)
            mPhone = value
        End Set
    End Property

    Public Property Fax() As String
        Get
            Return mFax
        End Get
        Set(value As String)
            mFax = value
        End Set
    End Property

    Public Property Cell() As String
        Get
            Return mCell
        End Get
        Set(value As String)
            mCell = value
        End Set
    End Property

    Public Property Email() As String
        Get
            Return mEmail
        End Get
        Set(value As String)
            mEmail = value
        End Set
    End Property

    Public Property MgmtCoAdditionalInsured() As Boolean
        Get
            Return mMgmtCoAdditionalInsured
        End Get
        Set(value As Boolean)
            mMgmtCoAdditionalInsured = value
        End Set
    End Property

    Public Property Resale() As Boolean
        Get
            Return mResale
        End Get
        Set(value As Boolean)
            mResale = value
        End Set
    End Property

    Public Sub New()


    End Sub

    ''' <summary>
    ''' Every column read here must exist in the row's table, because the DataRow indexer throws on
    ''' an unknown column name. AgentCompanyName and Resale are the only columns checked first.
    ''' </summary>
    Public Sub New(dr As DataRow)

        mInsuranceID = iNull(dr("InsuranceID"))
        mName = sNull(dr("Name"))
        ' The integer is assigned straight to the enum field, which relies on implicit conversion.
        mRefType = iNull(dr("RefType"))
        mRefID = iNull(dr("RefID"))
        mInsuranceCompany = sNull(dr("InsuranceCompany"))
        mPolicyNumber = sNull(dr("PolicyNumber"))
        mBeginDate = dNull(dr("BeginDate"))
        mExpirationDate = dNull(dr("ExpirationDate"))
        ' Same no-date rule as the ExpirationDate setter. It is repeated here because the field is
        ' assigned directly and bypasses that setter.
        mExpiration = IIf(mExpirationDate <= dNull(Nothing, 0), "[no expiration date]", mExpirationDate.ToShortDateString)
        mAmount = decNull(dr("Amount"))
        mDeductible = decNull(dr("Deductible"))
        mHoldPaymentsOnExpiration = bNull(dr("HoldPaymentsOnExpiration"))
        mInsuranceTypeID = iNull(dr("InsuranceTypeID"))
        mInsuranceType = sNull(dr("InsuranceType"))

        mNotes = sNull(dr("Notes"))
        mAgentName = sNull(dr("AgentName"))
        ' This column is optional. When it is absent, mAgentCompanyName keeps its empty-string
        ' default.
        If dr.Table.Columns.Contains("AgentCompanyName") Then
            mAgentCompanyName = sNull(dr("AgentCompanyName"))
        End If
        mAddress1 = sNull(dr("Address1"))
        mAddress2 = sNull(dr("Address2"))
        mCity = sNull(dr("City"))
        mState = sNull(dr("State"))
        mZipCode = sNull(dr("ZipCode"))
        mCountry = sNull(dr("Country"))
        mPhone = sNull(dr("Phone"))
        mFax = sNull(dr("Fax"))
        mCell = sNull(dr("Cell"))
        mEmail = sNull(dr("Email"))

        mMgmtCoAdditionalInsured = bNull(dr("MgmtCoAdditionalInsured"))
        ' This column is optional. When it is absent, mResale stays False.
        If dr.Table.Columns.Contains("Resale") Then
            mResale = bNull(dr("Resale"))
        End If

    End Sub

    ''' <summary>
    ''' OleDb binds parameters by position rather than by name, so this order must match the
    ''' parameter list of SaveInsurance. The trailing numbers are the sizes passed for the VarChar
    ''' fields.
    ''' </summary>
    Private Function LoadDBParams() As System.Data.OleDb.OleDbParameter()

        Dim al As New ArrayList

        al.Add(BuildParam(OleDb.OleDbType.Integer, mInsuranceID, "@InsuranceID", , 0))
        al.Add(BuildParam(OleDb.OleDbType.VarChar, mName, "@Name", , 200))
        al.Add(BuildParam(OleDb.OleDbType.Integer, mRefType, "@RefType", , 0))
        al.Add(BuildParam(OleDb.OleDbType.Integer, mRefID, "@RefID", , 0))
        al.Add(BuildParam(OleDb.OleDbType.VarChar, mInsuranceCompany, "@InsuranceCompany", , 200))
        al.Add(BuildParam(OleDb.OleDbType.VarChar, mPolicyNumber, "@PolicyNumber", , 100))

        ' Both dates are passed through dNull before binding, while the decimal and boolean fields
        ' are bound as they stand.
        al.Add(BuildParam(OleDb.OleDbType.Date, dNull(mBeginDate), "@BeginDate"))
        al.Add(BuildParam(OleDb.OleDbType.Date, dNull(mExpirationDate), "@ExpirationDate"))
        al.Add(BuildParam(OleDb.OleDbType.Decimal, mAmount, "@Amount"))
        al.Add(BuildParam(OleDb.OleDbType.Decimal, mDeductible, "@Deductible"))
        al.Add(BuildParam(OleDb.OleDbType.Boolean, mHoldPaymentsOnExpiration, "@HoldPaymentsOnExpiration"))
        al.Add(BuildParam(OleDb.OleDbType.Integer, mInsuranceTypeID, "@InsuranceTypeID"))
        al.Add(BuildParam(OleDb.OleDbType.LongVarChar, mNotes, "@Notes"))
        al.Add(BuildParam(OleDb.OleDbType.VarChar, mAgentName, "@AgentName", , 100))
        al.Add(BuildParam(OleDb.OleDbType.VarChar, mAgentCompanyName, "@AgentCompanyName", , 100))
        al.Add(BuildParam(OleDb.OleDbType.VarChar, mAddress1, "@Address1", , 200))
        al.Add(BuildParam(OleDb.OleDbType.VarChar, mAddress2, "@Address2", , 200))
        al.Add(BuildParam(OleDb.OleDbType.VarChar, mCity, "@City", , 50))
        al.Add(BuildParam(OleDb.OleDbType.VarChar, mState, "@State", , 50))
        al.Add(BuildParam(OleDb.OleDbType.VarChar, mZipCode, "@ZipCode", , 50))
        al.Add(BuildParam(OleDb.OleDbType.VarChar, mCountry, "@Country", , 50))
        ' Only the four contact fields are passed through sNull before binding. The other strings
        ' go in unchanged.
        al.Add(BuildParam(OleDb.OleDbType.VarChar, sNull(mPhone), "@Phone", , 50))
        al.Add(BuildParam(OleDb.OleDbType.VarChar, sNull(mFax), "@Fax", , 50))
        al.Add(BuildParam(OleDb.OleDbType.VarChar, sNull(mCell), "@Cell", , 50))
        al.Add(BuildParam(OleDb.OleDbType.VarChar, sNull(mEmail), "@Email", , 100))

        al.Add(BuildParam(OleDb.OleDbType.Boolean, mMgmtCoAdditionalInsured, "@MgmtCoAdditionalInsured"))
        al.Add(BuildParam(OleDb.OleDbType.Boolean, mResale, "@Resale"))

        ' The current user's RefID is sent with every save.
        al.Add(BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", , 0))
        ' This must remain the last parameter, because Save reads the new key from
        ' mparams(mparams.Length - 1).
        al.Add(BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", Data.ParameterDirection.Output, 0))

        ' Passing the element type makes ArrayList.ToArray return an OleDbParameter array rather
        ' than an Object array.
        Return al.ToArray(GetType(System.Data.OleDb.OleDbParameter))

    End Function

    ''' <summary>
    ''' eMsg is passed by reference to DT.ExecuteSP. On failure a message box shows it, and Save
    ''' returns False with mInsuranceID unchanged.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean

        mparams = LoadDBParams()

        If Not DT.ExecuteSP("SaveInsurance", mparams, eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        End If

        ' Only new records take the output key. For example, an object created with New() has ID
        ' 0; if the procedure sets @NewID to 57, mInsuranceID becomes 57, and the next Save sends
        ' 57 as @InsuranceID.
        If mInsuranceID <= 0 Then
            mInsuranceID = iNull(mparams(mparams.Length - 1).Value)
        End If


        Return True

    End Function

    Public Function Delete(ByRef eMsg As String) As Boolean


        Dim sSQL As String = ""

        ' Builds the call as literal text with three integer arguments: the Insurance object type,
        ' this record's ID and the current user's RefID. The second argument passed to iNull is 1
        ' in each case.
        sSQL = "EXEC DeleteObject " & iNull(Enums.ObjectTypes.Insurance, 1) & ", " & iNull(mInsuranceID, 1) & ", " & iNull(gUsr.RefID, 1)
        ' Unlike Save, no message box is shown here, so the caller must report eMsg itself. The
        ' object's fields are left as they were after the delete.
        Dim res As Boolean = DT.ExecuteSQL(sSQL, eMsg)

        If Not res Then
            Return False
        End If

        Return True

    End Function

End Class
