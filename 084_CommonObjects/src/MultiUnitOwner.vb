' Holds one multi-unit owner record and the IDs of the unit accounts linked to it, and reads and
' writes it through the shared Globals.DT data access object. The DataRow constructor copies the
' owner's columns and then queries the link table for its unit account IDs. Save writes the owner
' through a stored procedure before it rewrites the links, because a new owner only gets its MUOID
' from that call. Delete passes the object type, ID and current user to a generic delete
' procedure.
Imports System.Data.OleDb
Imports AlmeVo
Imports SharedObjects

Public Class MultiUnitOwner
    Private mParams As OleDbParameter()
    Private mMUOID As Integer
    Private mClientID As Integer
    Private mName As String
    Private mDescription As String
    ''' <summary>
    ''' Holds integer UnitAccountIDs, not objects, since Save's loop reads each element as an
    ''' Integer.
    ''' </summary>
    Private mUnitAccounts As ArrayList

    Public Property MUOID As Integer
        Get
            Return mMUOID
        End Get
        Set(ByVal value As Integer)
            mMUOID = value
        End Set
    End Property
    Public Property ClientID As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal value As Integer)
            mClientID = value
        End Set
    End Property
    Public Property Name As String
        Get
            Return mName
        End Get
        Set(ByVal value As String)
            mName = value
        End Set
    End Property
    Public Property Description As String
        Get
            Return mDescription
        End Get
        Set(ByVal value As String)
            mDescription = value
        End Set
    End Property
    Public Property UnitAccounts As ArrayList
        Get
            Return mUnitAccounts
        End Get
        Set(ByVal value As ArrayList)
            mUnitAccounts = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return mName
    End Function

    Public Sub New()
        mUnitAccounts = New ArrayList
    End Sub
    ''' <summary>
    ''' The row must have the MUOID, ClientID, Name and Description columns; the constructor also
    ''' queries the database for links, and any error there comes back out of it.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mUnitAccounts = New ArrayList
        mMUOID = xNullFunctions.iNull(dr.Item("MUOID"))
        mClientID = xNullFunctions.iNull(dr.Item("ClientID"))
        mName = xNullFunctions.sNull(dr.Item("Name"))
        mDescription = xNullFunctions.sNull(dr.Item("Description"))

        LoadUnitAccounts()
    End Sub

    Public Sub LoadUnitAccounts()
        Dim sCmd As String = ""
        Dim dsRef As New DataSet
        Dim eMsg As String = ""

        ' Cleared first so that calling this again does not add the same IDs twice.
        mUnitAccounts.Clear()

        sCmd = "SELECT UnitAccountID FROM LinkMultiUnitOwnerToUnitAccount WHERE MUOID = " & xNullFunctions.iNull(mMUOID, 1)
        If Globals.DT.SelectFill(sCmd, "UA", dsRef, eMsg) Then
            For Each dr As DataRow In dsRef.Tables("UA").Rows
                mUnitAccounts.Add(xNullFunctions.iNull(dr.Item("UnitAccountID")))
            Next
        Else
            ' Turns a failed query into an exception that carries the message set by SelectFill.
            Throw New Exception(eMsg)
        End If
    End Sub

    Private Sub LoadDBParams()
        Dim mTempParams As New ArrayList

        mTempParams.Add(BuildParam.BuildParam(OleDbType.Integer, mMUOID, "@MUOID"))
        mTempParams.Add(BuildParam.BuildParam(OleDbType.Integer, mClientID, "@ClientID"))
        mTempParams.Add(BuildParam.BuildParam(OleDbType.VarChar, mName, "@Name", ParameterDirection.Input, 200))
        mTempParams.Add(BuildParam.BuildParam(OleDbType.LongVarChar, mDescription, "@Description", ParameterDirection.Input, 0))
        mTempParams.Add(BuildParam.BuildParam(OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID"))
        mTempParams.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))

        'convert to array for commands
        mParams = mTempParams.ToArray(GetType(OleDb.OleDbParameter))
    End Sub

    Public Function Save(ByRef eMsg As String) As Boolean
        Try
            LoadDBParams()
            Dim sCmd As String = ""

            ' On failure the method returns before the link step, so the stored links stay as they
            ' were.
            If Not Globals.DT.ExecuteSP("SaveMultiUnitOwner", mParams, eMsg) Then
                MsgBox(eMsg, vbExclamation, "Save Error")
                Return False
            End If

            ' @NewID is the last parameter added in LoadDBParams, so the last element holds the
            ' procedure's output; for example, a new owner with MUOID 0 takes that returned ID,
            ' while an existing ID is kept.
            If mMUOID <= 0 Then mMUOID = xNullFunctions.iNull(mParams(mParams.Length - 1).Value)

            'Delete all linked unit accounts to this MUO
            sCmd = "SET XACT_ABORT ON; BEGIN TRANSACTION; DELETE FROM LinkMultiUnitOwnerToUnitAccount WHERE MUOID = " & xNullFunctions.iNull(mMUOID, 1) & ";"

            'Add unit accounts to database
            For Each UnitAccountID As Integer In mUnitAccounts
                sCmd &= " INSERT INTO LinkMultiUnitOwnerToUnitAccount (MUOID, UnitAccountID) VALUES (" & xNullFunctions.iNull(mMUOID, 1) & ", " & xNullFunctions.iNull(UnitAccountID, 1) & ");"
            Next
            ' XACT_ABORT with one transaction makes the delete and all inserts succeed or fail
            ' together, so a failed insert keeps the old links; an empty list leaves the owner
            ' with no links.
            sCmd &= " COMMIT TRANSACTION;"
            If Not Globals.DT.ExecuteSQL(sCmd, eMsg) Then Return False

            Return True

        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try
    End Function

    Public Function Delete(ByRef eMsg As String) As Boolean
        Dim sCmd As String = ""

        ' The arguments go in the order object type, owner ID and current user's RefID.
        sCmd = "EXEC DeleteObject " & xNullFunctions.iNull(AlmeVo.Enums.ObjectTypes.MultiUnitOwner, 1) & ", " & xNullFunctions.iNull(mMUOID, 1) & ", " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1)
        If Not Globals.DT.ExecuteSQL(sCmd, eMsg) Then
            Return False
        Else
            Return True
        End If

    End Function

End Class
