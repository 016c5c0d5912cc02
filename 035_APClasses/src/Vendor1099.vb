' Holds one vendor 1099 amount entry in memory and writes it to the database through the
' SaveVendor1099 stored procedure. An instance is built either blank, with defaults for a new
' entry, or from a DataRow. Both constructors create the CaliberData.Data object that Save later
' uses and Dispose releases. Save gathers the current field values into OleDb parameters in a
' fixed order and copies the procedure's output identifier back into ID, so a newly saved entry
' carries its database key afterwards. Dispose must come last, because it discards the data
' object.
Imports System.Data.OleDb
Imports Serilog
Imports AlmeVo

''' <summary>
''' This class represents Vendor1099 entity
''' </summary>
Public Class Vendor1099
    Implements IDisposable
#Region " Private Data "
    ''' <summary>
    ''' Zero marks an entry that has not been stored yet; Save replaces it with the identifier the
    ''' procedure returns.
    ''' </summary>
    Private mID As Integer = 0
    Private mClientID As Integer = 0
    ''' <summary>
    ''' Filled only from a DataRow and never sent to the stored procedure, so setting ClientName
    ''' changes nothing on save.
    ''' </summary>
    Private mClientName As String = ""
    Private mVendorID As Integer = 0
    Private mAmount As Decimal = 0
    Private mPostingDate As Date
    Private mDescription As String = ""
    Private mIsDeleted As Boolean = False
#End Region ' Private Data

#Region " Constructors "
    ''' <summary>
    ''' Initializes a new instance of the Vendor1099 class
    ''' </summary>
    Public Sub New(ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As AlmeVo.Enums.ConnectionTypes, ByVal UserID As Integer)
        lDT = New CaliberData.Data(cnString, wsURLStr, cnType)
        mUserID = UserID
        ' Blank entries start as a "Balance Forward" line dated today, and Save sends these values
        ' unless the caller changes them.
        mDescription = "Balance Forward"
        mPostingDate = Date.Today
    End Sub
    ''' <summary>
    ''' Initializes a new instance of the Vendor1099 class
    ''' from a given DataRow containing data read from the
    ''' database.
    ''' </summary>
    ''' <param name="dr"></param>
    Public Sub New(dr As DataRow, ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As AlmeVo.Enums.ConnectionTypes, ByVal UserID As Integer)
        lDT = New CaliberData.Data(cnString, wsURLStr, cnType)
        mUserID = UserID

        ' Every column read below must exist in the row, since each is read by name with no
        ' Contains check; each value passes through the matching xNullFunctions helper before it
        ' is stored.
        mID = xNullFunctions.iNull(dr("ID"), 0, True)
        mVendorID = xNullFunctions.iNull(dr("VendorID"), 0, True)
        mClientID = xNullFunctions.iNull(dr("ClientID"), 0, True)
        mClientName = xNullFunctions.sNull(dr("ClientName"), 0, True)
        mAmount = xNullFunctions.decNull(dr("Amount"), 0, True, Nothing)
        mPostingDate = xNullFunctions.dNull(dr("PostingDate"), 0, True)
        mDescription = xNullFunctions.sNull(dr("Description"), 0, True)
        mIsDeleted = xNullFunctions.bNull(dr("IsDeleted"), 0, True)
    End Sub 'New
#End Region ' Constructors

#Region "Public Properties"
    Public ReadOnly Property ID() As Integer
        Get
            Return mID
        End Get
    End Property
    Public Property VendorID() As Integer
        Get
            Return mVendorID
        End Get
        Set(ByVal Value As Integer)
            mVendorID = Value
        End Set
    End Property
    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal Value As Integer)
            mClientID = Value
        End Set
    End Property
    Public Property ClientName() As String
        Get
            Return mClientName
        End Get
        Set(ByVal Value As String)
            mClientName = Value
        End Set
    End Property
    Public Property Amount() As Decimal
        Get
            Return mAmount
        End Get
        Set(ByVal Value As Decimal)
            mAmount = Value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return mDescription
        End Get
        Set(ByVal Value As String)
            mDescription = Value
        End Set
    End Property
    Public Property PostingDate() As Date
        Get
            Return mPostingDate
        End Get
        Set(ByVal Value As Date)
            mPostingDate = Value
        End Set
    End Property
    Public Property IsDeleted() As Boolean
        Get
            Return mIsDeleted
        End Get
        Set(ByVal Value As Boolean)
            mIsDeleted = Value
        End Set
    End Property
#End Region ' Public Members

#Region "Public Methods"
    ' ==========================================================
    Public Function Save(ByRef erMsg As String) As Boolean
        Dim lParams() As OleDbParameter
        Try
            lParams = LoadDBParams()

            ' On failure the message comes back through erMsg from ExecuteSP, and ID keeps its old
            ' value.
            If Not lDT.ExecuteSP("SaveVendor1099", lParams, erMsg) Then
                Return False
            End If
            ' The last parameter is the @NewID output, so ID is overwritten with whatever the
            ' procedure returned, even for an entry that already had an identifier.
            mID = xNullFunctions.iNull(lParams(lParams.Length - 1).Value, 0, True)
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function 'Save


    Private Function LoadDBParams() As OleDbParameter()
        Dim lParams As OleDbParameter() = New ArrayList From {
          BuildParam.BuildParam(OleDbType.Integer, mID, "@ID", ParameterDirection.Input, 0),
          BuildParam.BuildParam(OleDbType.Integer, mVendorID, "@VendorID", ParameterDirection.Input, 0),
          BuildParam.BuildParam(OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0),
          BuildParam.BuildParam(OleDbType.Decimal, mAmount, "@Amount", ParameterDirection.Input, 0),
          BuildParam.BuildParam(OleDbType.Date, mPostingDate, "@PostingDate", ParameterDirection.Input, 0),
          BuildParam.BuildParam(OleDbType.VarChar, mDescription, "@Description", ParameterDirection.Input, 255),
          BuildParam.BuildParam(OleDbType.Boolean, mIsDeleted, "@IsDeleted", ParameterDirection.Input, 0),
          BuildParam.BuildParam(OleDbType.Integer, mUserID, "@UserID", ParameterDirection.Input, 0),
          BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)
        }.ToArray(GetType(OleDbParameter))

        Return lParams
    End Function 'LoadDBParams

#End Region ' Public Methods
#Region "IDisposable Support"
    ''' <summary>
    ''' Created by both constructors and used by Save; Dispose releases it and sets it to Nothing.
    ''' </summary>
    Private lDT As CaliberData.Data
    Private mUserID As Integer

    Private disposedValue As Boolean ' To detect redundant calls

    ''' <summary>
    ''' Only the first call with disposing True releases lDT. Errors from its Dispose are swallowed,
    ''' and the flag is set even when disposing is False, so any later call does nothing.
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
