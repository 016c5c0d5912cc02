' Holds one time type in memory (name, rate, billable flag, description and deleted flag) and
' writes it back through the SaveTimeType stored procedure. An instance is built either empty or
' from a DataRow. Save gets its parameter array from LoadDBParams and runs it through
' Globals.DT.ExecuteSP. On success it copies the output parameter back into the ID. Failures come
' back as a False result with text in erMsg rather than as exceptions.
Imports CaliberData
Imports System.Data.OleDb
Imports AlmeVo.xNullFunctions
Imports AlmeVo.BuildParam
Imports AlmeVo

Public Class TimeType

    Private mTimeTypeID As Integer
    Private mName As String
    Private mRate As Decimal
    Private mBillable As Boolean
    Private mDescription As String
    Private mIsDeleted As Boolean

    Sub New()
        mTimeTypeID = 0
        mName = ""
        mRate = 0
        mBillable = False
        mDescription = ""
        mIsDeleted = False
    End Sub

    ''' <summary>
    ''' IsDeleted is not read from the row, so it stays False.
    ''' </summary>
    Sub New(dr As DataRow)
        ' These defaults are overwritten below by the row values, except mIsDeleted.
        mTimeTypeID = 0
        mName = ""
        mRate = 0
        mBillable = False
        mDescription = ""
        mIsDeleted = False

        mTimeTypeID = iNull(dr("TimeTypeID"))
        mName = sNull(dr("Name"))
        mRate = decNull(dr("Rate"))
        mDescription = sNull(dr("Description"))
        mBillable = bNull(dr("Billable"))
    End Sub

    Property IsDeleted As Boolean
        Get
            Return mIsDeleted
        End Get
        Set(value As Boolean)
            mIsDeleted = value
        End Set
    End Property

    Property TimeTypeID As Integer 'must not exceed 32767!
        Get
            Return mTimeTypeID
        End Get
        Set(value As Integer)
            mTimeTypeID = value
        End Set
    End Property

    Property Name As String
        Get
            Return mName
        End Get
        Set(value As String)
            mName = value
        End Set
    End Property

    Property Description As String
        Get
            Return mDescription
        End Get
        Set(value As String)
            mDescription = value
        End Set
    End Property

    Property Billable As Boolean
        Get
            Return mBillable
        End Get
        Set(value As Boolean)
            mBillable = value
        End Set
    End Property

    Property Rate As Decimal
        Get
            Return mRate
        End Get
        Set(value As Decimal)
            mRate = value
        End Set
    End Property

    Private Function LoadDBParams() As OleDbParameter()
        Dim vParams As OleDbParameter()

        ' OleDb binds parameters by position, so this order must match the procedure's. Save reads
        ' the last element as the new ID, so @NewID must stay last. The VarChar sizes are the
        ' current string lengths, so a Name or Description set to Nothing throws here; Save
        ' catches that and returns it in erMsg.
        vParams = {BuildParam(OleDbType.Integer, mTimeTypeID, "@TimeTypeID"),
                   BuildParam(OleDbType.VarChar, mName, "@Name", ParameterDirection.Input, mName.Length),
                   BuildParam(OleDbType.Decimal, mRate, "@Rate"),
                   BuildParam(OleDbType.Boolean, mBillable, "@Billable"),
                   BuildParam(OleDbType.VarChar, mDescription, "@Description", ParameterDirection.Input, mDescription.Length),
                   BuildParam(OleDbType.Boolean, mIsDeleted, "@IsDeleted"),
                   BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)}

        Return vParams

    End Function

    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            Dim params() As OleDbParameter = LoadDBParams()

            ' erMsg is passed on to ExecuteSP. If the call fails, the ID is left unchanged.
            If Not Globals.DT.ExecuteSP("[SaveTimeType]", params, erMsg) Then
                Return False
            End If

            ' Keeps the ID the procedure returned, so the object carries its stored ID afterwards.
            mTimeTypeID = iNull(params(params.Length - 1).Value)

            Return True

        Catch ex As Exception
            ' The exception text replaces whatever erMsg held, including a message set during
            ' ExecuteSP.
            erMsg = ex.Message
            Return False
        End Try
    End Function

    Public Overrides Function ToString() As String
        ' Returns the name, which is an empty string for an object built with the parameterless
        ' constructor.
        Return mName
    End Function

End Class
