' Represents one contact person attached to a vendor and persists it with the SaveVendorContact
' stored procedure and the DeleteObject procedure. Instances come either blank or from a DataRow.
' Both constructors create the CaliberData.Data object that Save and Delete run through and that
' Dispose releases. Save builds its parameters from the current fields, shows a message box when
' the procedure fails, and takes VContactID from the procedure's output only for a contact that
' had none. Delete sends the contact and user identifiers in a plain SQL statement. ObjectState is
' held for callers and starts at 0 after loading.
Imports System.Data.OleDb
Imports Serilog
Imports AlmeVo

''' <summary>
''' This class represents Vendor Contact entity
''' </summary>
Public Class VendorContact
    Implements IDisposable
#Region " Private Data "
    ''' <summary>
    ''' A value of zero or less means the contact has not been stored yet, and Save then takes the
    ''' identifier from the procedure's output.
    ''' </summary>
    Private mVContactID As Integer
    Private mVendorID As Integer
    Private mName As String = ""
    Private mTitle As String = ""
    Private mPhone As String = ""
    Private mMobile As String = ""
    Private mFax As String = ""
    Private mEmail As String = ""
    Private mUsername As String = ""
    Private mPassword As String = ""
    Private mIsPrimary As Boolean
    Private mMaintenanceCompany As Boolean
    Private mHourlyRate As Decimal

    Private mObjState As AlmeVo.Enums.ObjectStates = 0

#End Region ' Private Data

#Region " Constructors "
    ''' <summary>
    ''' Initializes a new instance of the VendorContact class
    ''' </summary>
    Public Sub New(ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As AlmeVo.Enums.ConnectionTypes, ByVal UserID As Integer)
        lDT = New CaliberData.Data(cnString, wsURLStr, cnType)
        mUserID = UserID
    End Sub
    ''' <summary>
    ''' Initializes a new instance of the VendorContact class
    ''' from a given DataRow containing data read from the
    ''' database.
    ''' </summary>
    ''' <param name="dr"></param>
    Public Sub New(dr As DataRow, ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As AlmeVo.Enums.ConnectionTypes, ByVal UserID As Integer)
        lDT = New CaliberData.Data(cnString, wsURLStr, cnType)
        mUserID = UserID

        ' Each column read here by name must exist in the row; only MaintenanceCompany and
        ' HourlyRate are checked before they are read.
        mVContactID = xNullFunctions.iNull(dr("VContactID"), 0, True)
        mVendorID = xNullFunctions.iNull(dr("VendorID"), 0, True)
        mName = xNullFunctions.sNull(dr("Name"), 0, True)
        mTitle = xNullFunctions.sNull(dr("Title"), 0, True)
        mPhone = xNullFunctions.sNull(dr("Phone"), 0, True)
        mMobile = xNullFunctions.sNull(dr("Mobile"), 0, True)
        mFax = xNullFunctions.sNull(dr("Fax"), 0, True)
        mEmail = xNullFunctions.sNull(dr("Email"), 0, True)
        mUsername = xNullFunctions.sNull(dr("UserID"), 0, True)
        mPassword = xNullFunctions.sNull(dr("Password"), 0, True)
        mIsPrimary = xNullFunctions.bNull(dr("IsPrimary"), 0, True)
        ' Rows from queries without these columns leave the fields at False and 0. Save still
        ' sends those defaults as @MaintenanceCompany and @HourlyRate.
        If dr.Table.Columns.Contains("MaintenanceCompany") Then
            mMaintenanceCompany = xNullFunctions.bNull(dr("MaintenanceCompany"), 0, True)
        End If
        If dr.Table.Columns.Contains("HourlyRate") Then
            mHourlyRate = xNullFunctions.decNull(dr("HourlyRate"), 0, True, Nothing)
        End If

        ' A freshly loaded contact starts with object state 0, and only the ObjectState property
        ' changes it afterwards.
        mObjState = 0
    End Sub 'New
#End Region ' Constructors

#Region "Public Properties"
    Public Property VContactID() As Integer
        Get
            Return mVContactID
        End Get
        Set(ByVal Value As Integer)
            mVContactID = Value
        End Set
    End Property
    Public Property VendorID() As Integer
        Get
            Return mVendorID
        End Get
        Set(ByVal Value As Integer)
            mVendorID = Value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal Value As String)
            mName = Value
        End Set
    End Property
    Public Property Title() As String
        Get
            Return mTitle
        End Get
        Set(ByVal Value As String)
            mTitle = Value
        End Set
    End Property
    Public Property Phone() As String
        Get
            Return mPhone
        End Get
        Set(ByVal Value As String)
            mPhone = Value
        End Set
    End Property
    Public Property Mobile() As String
        Get
            Return mMobile
        End Get
        Set(ByVal Value As String)
            mMobile = Value
        End Set
    End Property
    Public Property Fax() As String
        Get
            Return mFax
        End Get
        Set(ByVal Value As String)
            mFax = Value
        End Set
    End Property
    Public Property Email() As String
        Get
            Return mEmail
        End Get
        Set(ByVal Value As String)
            mEmail = Value
        End Set
    End Property
    Public Property Username() As String
        Get
            Return mUsername
        End Get
        Set(ByVal Value As String)
            mUsername = Value
        End Set
    End Property
    Public Property Password() As String
        Get
            Return mPassword
        End Get
        Set(ByVal Value As String)
            mPassword = Value
        End Set
    End Property
    Public Property IsPrimary() As Boolean
        Get
            Return mIsPrimary
        End Get
        Set(ByVal Value As Boolean)
            mIsPrimary = Value
        End Set
    End Property
    Public Property MaintenanceCompany() As Boolean
        Get
            Return mMaintenanceCompany
        End Get
        Set(ByVal Value As Boolean)
            mMaintenanceCompany = Value
        End Set
    End Property
    Public Property HourlyRate() As Decimal
        Get
            Return mHourlyRate
        End Get
        Set(ByVal Value As Decimal)
            mHourlyRate = Value
        End Set
    End Property
    Public Property ObjectState() As AlmeVo.Enums.ObjectStates
        Get
            Return mObjState
        End Get
        Set(ByVal Value As AlmeVo.Enums.ObjectStates)
            mObjState = Value
        End Set
    End Property
#End Region ' Public Members

#Region " Public Methods "
    ' ==========================================================
    Public Overloads Overrides Function ToString() As String
        ' Returns the name as stored, including any leading asterisk.
        Return mName
    End Function 'ToString  
    ' ==========================================================
    Private Function LoadDBParams() As OleDbParameter()
        ' Initialize ParamArray from current property values
        Dim lParams As ArrayList = New ArrayList From {
            BuildParam.BuildParam(OleDbType.Integer, mVContactID, "@VContactID", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Integer, mVendorID, "@VendorID", ParameterDirection.Input, 0)
        }
        ' The name is passed through xNullFunctions.sNull and written back to the field before the
        ' asterisk test. A leading asterisk is removed only from the value sent, not from the
        ' field: "*Jane Doe" is saved as "Jane Doe" while Name still reads "*Jane Doe".
        mName = xNullFunctions.sNull(mName, 0, True)
        lParams.Add(BuildParam.BuildParam(OleDbType.VarChar,
                                          IIf(mName.StartsWith("*"), mName.Substring(1), mName),
                                          "@Name", ParameterDirection.Input, 100))
        ' The sizes given here (50 or 100 characters) are the parameter lengths passed to
        ' BuildParam for each text field.
        lParams.Add(BuildParam.BuildParam(OleDbType.VarChar, mTitle, "@Title", ParameterDirection.Input, 50))
        lParams.Add(BuildParam.BuildParam(OleDbType.VarChar, mPhone, "@Phone", ParameterDirection.Input, 50))
        lParams.Add(BuildParam.BuildParam(OleDbType.VarChar, mMobile, "@Mobile", ParameterDirection.Input, 50))
        lParams.Add(BuildParam.BuildParam(OleDbType.VarChar, mFax, "@Fax", ParameterDirection.Input, 50))
        lParams.Add(BuildParam.BuildParam(OleDbType.VarChar, mEmail, "@Email", ParameterDirection.Input, 100))
        lParams.Add(BuildParam.BuildParam(OleDbType.VarChar, mUsername, "@CUserID", ParameterDirection.Input, 50))
        lParams.Add(BuildParam.BuildParam(OleDbType.VarChar, mPassword, "@CPassword", ParameterDirection.Input, 50))
        lParams.Add(BuildParam.BuildParam(OleDbType.Boolean, mIsPrimary, "@IsPrimary", ParameterDirection.Input, 0))
        lParams.Add(BuildParam.BuildParam(OleDbType.Boolean, mMaintenanceCompany, "@MaintenanceCompany", ParameterDirection.Input, 0))
        lParams.Add(BuildParam.BuildParam(OleDbType.Decimal, mHourlyRate, "@HourlyRate", ParameterDirection.Input, 0))
        lParams.Add(BuildParam.BuildParam(OleDbType.Integer, mUserID, "@UserID", ParameterDirection.Input, 0))
        ' @NewID must stay the last parameter because Save reads the output by position.
        lParams.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))
        Return lParams.ToArray(GetType(OleDbParameter))
    End Function
    ' ==========================================================
    Public Function Save(ByRef eMsg As String) As Boolean
        ' This method has no exception handler, so errors from building parameters or running the
        ' procedure reach the caller, including any call made after Dispose has cleared lDT.
        Dim lParams() As OleDbParameter = LoadDBParams()
        If Not lDT.ExecuteSP("SaveVendorContact", lParams, eMsg) Then
            ' A failed save is reported in a modal message box as well as through eMsg, so this
            ' method expects to run where a dialog can be shown.
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        End If
        ' An existing contact keeps its identifier, and only a new one (0 or less) takes @NewID.
        ' For example, a new contact at 0 becomes the returned key, such as 57, while a contact
        ' already at 57 stays 57.
        If mVContactID <= 0 Then mVContactID = xNullFunctions.iNull(lParams(lParams.Length - 1).Value, 0, True)
        Return True
    End Function 'Save
    ' ==========================================================
    Public Function Delete(ByRef erMsg As String) As Boolean
        Dim eMsg As String = ""
        Dim sSQL As String = ""

        ' The statement is built by concatenation. The enum member contributes its numeric value,
        ' followed by the contact and user identifiers, giving text of the form EXEC DeleteObject
        ' n, id, user. The object's fields are left unchanged after a successful delete.
        sSQL = "EXEC DeleteObject " & AlmeVo.Enums.ObjectTypes.VendorContact & ", " & xNullFunctions.iNull(mVContactID, 1, True) & ", " & xNullFunctions.iNull(mUserID, 1, True)
        ' erMsg is assigned only on failure; on success it keeps whatever the caller passed in.
        If Not lDT.ExecuteSQL(sSQL, eMsg, Nothing) Then
            erMsg = eMsg
            Return False
        End If
        Return True
    End Function
#End Region ' Public Methods

#Region "IDisposable Support"
    ''' <summary>
    ''' Created by both constructors and used by Save and Delete; Dispose releases it and sets it to
    ''' Nothing.
    ''' </summary>
    Private lDT As CaliberData.Data
    Private mUserID As Integer

    Private disposedValue As Boolean ' To detect redundant calls

    ''' <summary>
    ''' Only the first call with disposing True releases lDT. Exceptions from its Dispose are
    ''' swallowed, and the flag is set regardless, so repeated calls do nothing.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Try
                    If lDT IsNot Nothing Then
                        lDT.Dispose()
                        lDT = Nothing
                    End If
                Catch ex As Exception
                End Try
            End If
        End If
        Me.disposedValue = True
    End Sub

    ''' <summary>
    ''' Dispose function. such as connection in here
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region 'IDisposable Support
End Class
