' Holds one vendor insurance policy and saves or deletes it through stored procedures. An instance
' is built empty from connection settings and a user ID, or filled from a DataRow whose column
' names match the fields. Save passes every field plus the user ID to SaveVendorInsurance and, for
' a new record, takes the generated ID from the trailing output parameter. Delete sends the ID to
' DeleteObject. Both Save and Delete run through the shared Common_Objects.Globals.DT.
Imports CaliberData
Imports AlmeVo
Imports CommonObjects
Imports System.Windows.Forms
Imports System.Data.OleDb

Public Class VendorInsurance
#Region "Properties"
    Private mInsuranceID As Integer
    Private mVendorID As Integer
    Private mInsuranceCompany As String
    Private mPolicyNumber As String
    Private mExpirationDate As Date
    Private mHoldPaymentsOnExpiration As Boolean
    Private mType As Enums.InsuranceTypes
    Private mEventFactory As EventFactory.Factory
    Private lDT As CaliberData.Data
    ''' <summary>
    ''' User ID sent with every save and delete.
    ''' </summary>
    Private mUserID As Integer

    Public Property VendorID As Integer
        Get
            Return mVendorID
        End Get
        Set(value As Integer)
            mVendorID = value
        End Set
    End Property
    Public Property InsuranceCompany As String
        Get
            Return mInsuranceCompany
        End Get
        Set(value As String)
            mInsuranceCompany = value
        End Set
    End Property
    Public Property InsuranceID As Integer
        Get
            Return mInsuranceID
        End Get
        Set(value As Integer)
            mInsuranceID = value
        End Set
    End Property
    Public Property PolicyNumber As String
        Get
            Return mPolicyNumber
        End Get
        Set(value As String)
            mPolicyNumber = value
        End Set
    End Property
    Public Property ExpirationDate As Date
        Get
            Return mExpirationDate
        End Get
        Set(value As Date)
            mExpirationDate = value
        End Set
    End Property
    ''' <summary>
    ''' The property is named HoldPaymentOnExpiration, while the field, column and parameter use
    ''' HoldPaymentsOnExpiration.
    ''' </summary>
    Public Property HoldPaymentOnExpiration As Boolean
        Get
            Return mHoldPaymentsOnExpiration
        End Get
        Set(value As Boolean)
            mHoldPaymentsOnExpiration = value
        End Set
    End Property
    Public Property Type As Enums.InsuranceTypes
        Get
            Return mType
        End Get
        Set(value As Enums.InsuranceTypes)
            mType = value
        End Set
    End Property

#End Region

#Region "New Method"

    ''' <summary>
    ''' Builds an instance for a new policy. Fields stay at their defaults, so InsuranceID 0 makes
    ''' Save treat the record as new.
    ''' </summary>
    Public Sub New(cnString As String, wsURLStr As String, cnType As Enums.ConnectionTypes, UserID As Integer)
        lDT = New CaliberData.Data(cnString, wsURLStr, cnType)

        mUserID = UserID
    End Sub

    ''' <summary>
    ''' Each column goes through iNull, sNull, dNull or bNull according to the field's type. The row
    ''' must contain all seven columns named here, since a DataRow lookup by a missing column name
    ''' throws.
    ''' </summary>
    Public Sub New(dr As DataRow, cnString As String, wsURLStr As String, cnType As Enums.ConnectionTypes, UserID As Integer)
        lDT = New CaliberData.Data(cnString, wsURLStr, cnType)
        mUserID = UserID

        mInsuranceID = iNull(dr("InsuranceID"), 0, True)
        mVendorID = iNull(dr("VendorID"), 0, True)
        mInsuranceCompany = sNull(dr("InsuranceCompany"), 0, True)
        mPolicyNumber = sNull(dr("PolicyNumber"), 0, True)
        mExpirationDate = dNull(dr("ExpirationDate"), 0, True)
        mHoldPaymentsOnExpiration = bNull(dr("HoldPaymentsOnExpiration"), 0, True)
        ' The integer from the Type column is assigned straight to the enum field.
        mType = iNull(dr("Type"), 0, True)
    End Sub
#End Region
#Region "Private Methods"
    Private Function LoadDBParams() As OleDbParameter()
        Dim paramList As New ArrayList
        paramList.Add(BuildParam.BuildParam(OleDbType.Integer, mInsuranceID, "@InsuranceID", ParameterDirection.Input, 0))
        paramList.Add(BuildParam.BuildParam(OleDbType.Integer, mVendorID, "@VendorID", ParameterDirection.Input, 0))
        ' Text parameters are sized at 200 and 100 characters; the other types pass size 0.
        paramList.Add(BuildParam.BuildParam(OleDbType.VarChar, mInsuranceCompany, "@InsuranceCompany", ParameterDirection.Input, 200))
        paramList.Add(BuildParam.BuildParam(OleDbType.VarChar, mPolicyNumber, "@PolicyNumber", ParameterDirection.Input, 100))
        paramList.Add(BuildParam.BuildParam(OleDbType.Date, mExpirationDate, "@ExpirationDate", ParameterDirection.Input, 0))
        paramList.Add(BuildParam.BuildParam(OleDbType.Boolean, mHoldPaymentsOnExpiration, "@HoldPaymentsOnExpiration", ParameterDirection.Input, 0))
        paramList.Add(BuildParam.BuildParam(OleDbType.Integer, mType, "@Type", ParameterDirection.Input, 0))
        paramList.Add(BuildParam.BuildParam(OleDbType.Integer, mUserID, "@UserID", ParameterDirection.Input, 0))
        ' Output slot for the ID the procedure produces; the input value 0 here is not used as
        ' data.
        paramList.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))
        Return paramList.ToArray(GetType(OleDbParameter))
    End Function
#End Region
#Region "Public Methods"
    ''' <summary>
    ''' On failure, the error is shown in a message box as well as returned in eMsg, and
    ''' mInsuranceID is left unchanged.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        Dim ps() As OleDbParameter
        ps = LoadDBParams()

        If Not Common_Objects.Globals.DT.ExecuteSP("SaveVendorInsurance", ps, eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        Else
            ' Only a record with an ID of 0 or less takes the output value, so an existing ID is
            ' never replaced. For example, a fresh instance with InsuranceID 0 gets whatever the
            ' procedure wrote to @NewID.
            If mInsuranceID <= 0 Then
                mInsuranceID = iNull(ps(ps.Length - 1).Value, 0, True)
            End If
            Return True
        End If
    End Function
    ''' <summary>
    ''' Deletes by object type and ID, with the user ID attached; an unsaved instance sends ID 0.
    ''' Returns the ExecuteSQL outcome, with any message in eMsg.
    ''' </summary>
    Public Function Delete(ByRef eMsg As String) As Boolean
        Dim sQuery As String = ""

        sQuery = "EXEC DeleteObject " & iNull(Enums.ObjectTypes.VendorInsurance, 1, True) & ", " _
                                      & iNull(mInsuranceID, 1, True) & ", " _
                                      & iNull(mUserID, 1, True)

        If Not Common_Objects.Globals.DT.ExecuteSQL(sQuery, eMsg, Nothing) Then
            Return False
        End If
        Return True
    End Function
#End Region
End Class
