' Holds one fee type as an ID and a name, loaded from a DataRow or set directly. Save sends these
' through LoadDBParams to the SaveDelinquencyFeeType stored procedure and reads the new ID from
' the trailing output parameter. There is no change tracking, so every call to Save sends the
' current values.
Imports System.Data.OleDb
Imports AlmeVo

<Serializable()> _
Public Class DelinquencyFeeType

#Region "  Private vars "

    Private mFeeTypeID As Integer = 0
    Private mFeeName As String = ""
    Private mIsDeleted As Boolean = False

#End Region

    Sub New(ByVal dr As DataRow)
        mFeeName = xNullFunctions.sNull(dr("FeeTypeName"))
        mFeeTypeID = xNullFunctions.sNull(dr("FeeTypeID"))
    End Sub
    Sub New()

    End Sub

#Region "    Properties  "

    Public Property FeeTypeID() As Integer
        Get
            Return mFeeTypeID
        End Get
        Set(ByVal value As Integer)
            mFeeTypeID = value
        End Set
    End Property

    Public Property FeeTypeName() As String
        Get
            Return mFeeName
        End Get
        Set(ByVal value As String)
			mFeeName = value
        End Set
    End Property

	Public Property IsDeleted() As Boolean
		Get
			Return mIsDeleted
		End Get
		Set(ByVal value As Boolean)
			mIsDeleted = value
		End Set
	End Property

#End Region

    ''' <summary>
    ''' Returns the name, so the type shows as its name wherever it is converted to text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mFeeName
    End Function

    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            Dim prams() As OleDbParameter = LoadDBParams()

            If Not Globals.DT.ExecuteSP("[SaveDelinquencyFeeType]", prams, erMsg) Then
                Return False
            End If

            ' Reads @NewID, which depends on it being the last parameter added in LoadDBParams.
            mFeeTypeID = xNullFunctions.iNull(prams(prams.Length - 1).Value)

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    Public Function LoadDBParams() As OleDbParameter()

        Dim prams As New ArrayList

        prams.Add(BuildParam.BuildParam(OleDbType.Integer, mFeeTypeID, "@FeeTypeID"))
		prams.Add(BuildParam.BuildParam(OleDbType.VarChar, mFeeName, "@FeeTypeName", ParameterDirection.Input, 255))
		prams.Add(BuildParam.BuildParam(OleDbType.Boolean, mIsDeleted, "@IsDeleted"))
		prams.Add(BuildParam.BuildParam(OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID"))
        prams.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))

        Return prams.ToArray(GetType(OleDbParameter))

    End Function

End Class
