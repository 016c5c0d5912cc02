' Holds one statement definition (client, bank, name and coupon flag) plus the IDs of the
' transaction accounts it covers, and saves it through stored procedures. A definition is either
' started empty for a client or rebuilt from a query result that has one row per linked account.
' Save writes the header through SaveStatementDefinition first. For a new definition it then takes
' the generated ID from the output parameter, and finally links each account ID through
' SaveStatementTAID.
Imports AlmeVo
Imports System.Data.OleDb
Public Class StatementDefinition

    Private mBankID As Integer = 0
    Private mTAAccounts As ArrayList
    Private mStatementDefID As Integer
    Private mName As String
    Private mIncludeCoupon As Boolean = False
    Private mClientID As Integer = 0

    Public Sub New(ByVal iClientID As Integer)
        mClientID = iClientID
    End Sub

    ''' <summary>
    ''' Rebuilds a definition from rows that repeat the header columns once per linked account. The
    ''' header fields come from the first row only, while every row adds its TAID, so three rows
    ''' give three account IDs in row order. Duplicate TAIDs are kept as they are. An empty table
    ''' leaves the defaults and no accounts.
    ''' </summary>
    Public Sub New(ByVal dt As DataTable)
        Dim bFirst As Boolean = False

        For Each dr As DataRow In dt.Rows
            If Not bFirst Then
                mClientID = xNullFunctions.iNull(dr("ClientID"), 0, True)
                mBankID = xNullFunctions.iNull(dr("BankID"), 0, True)
                mStatementDefID = xNullFunctions.iNull(dr("StatementDefID"), 0, True)
                mName = xNullFunctions.sNull(dr("Name"), 0, True)
                mIncludeCoupon = xNullFunctions.bNull(dr("IncludeCoupons"), 0, True)
            End If
            Me.TransactionAccounts.Add(xNullFunctions.iNull(dr("TAID"), 0, True))
            bFirst = True
        Next
    End Sub

    Public Property ClientID As Integer
        Get
            Return mClientID
        End Get
        Set(value As Integer)
            mClientID = value
        End Set
    End Property

    Public Property BankID As Integer
        Get
            Return mBankID
        End Get
        Set(value As Integer)
            mBankID = value
        End Set
    End Property

    Public Property TransactionAccounts As ArrayList
        Get
            ' Created on first read, so Save and callers can enumerate it even when no accounts
            ' were loaded or Nothing was assigned.
            If mTAAccounts Is Nothing Then mTAAccounts = New ArrayList
            Return mTAAccounts
        End Get
        Set(value As ArrayList)
            mTAAccounts = value
        End Set
    End Property

    Public Property StatementDefID As Integer
        Get
            Return mStatementDefID
        End Get
        Set(value As Integer)
            mStatementDefID = value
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

    Public Property IncludePaymentCoupon As Boolean
        Get
            Return mIncludeCoupon
        End Get
        Set(value As Boolean)
            mIncludeCoupon = value
        End Set
    End Property

    ''' <summary>
    ''' Controls that display objects through ToString show the definition's name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Name
    End Function

    Private Function LoadDBParams() As OleDbParameter()
        Dim pList As New ArrayList

        pList.Add(BuildParam.BuildParam(OleDbType.Integer, mStatementDefID, "@StatementDefID", ParameterDirection.Input, 0))
        pList.Add(BuildParam.BuildParam(OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
        pList.Add(BuildParam.BuildParam(OleDbType.VarChar, mName, "@Name", ParameterDirection.Input, 100))
        pList.Add(BuildParam.BuildParam(OleDbType.Integer, mBankID, "@BankID", ParameterDirection.Input, 0))
        pList.Add(BuildParam.BuildParam(OleDbType.Boolean, mIncludeCoupon, "@IncludeCoupons", ParameterDirection.Input, 0))
        pList.Add(BuildParam.BuildParam(OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@EmployeeID", ParameterDirection.Input, 0))
        pList.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))

        Return pList.ToArray(GetType(OleDbParameter))
    End Function

    Public Function Save(ByRef eMsg As String) As Boolean
        Dim iParams As OleDbParameter() = LoadDBParams()

        If Not Globals.DT.ExecuteSP("SaveStatementDefinition", iParams, eMsg) Then
            ' Only this failure shows a message box. Failures in the account loop just return
            ' False with eMsg set.
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        End If

        ' Existing definitions keep their ID, and only a new one takes the @NewID output.
        If mStatementDefID <= 0 Then
            mStatementDefID = xNullFunctions.iNull(iParams(iParams.Length - 1).Value, 0, True)
        End If

        ' Each element must convert to Integer. If one link fails, the loop stops, and the header
        ' and earlier links stay saved.
        For Each iTAID As Integer In TransactionAccounts
            Dim lsParams As New ArrayList
            lsParams.Add(BuildParam.BuildParam(OleDbType.Integer, mStatementDefID, "@StatementDefID", ParameterDirection.Input, 0))
            lsParams.Add(BuildParam.BuildParam(OleDbType.Integer, iTAID, "@TransactionAccountID", ParameterDirection.Input, 0))

            If Not Globals.DT.ExecuteSP("SaveStatementTAID", lsParams.ToArray(GetType(OleDbParameter)), eMsg) Then
                Return False
            End If
        Next

        Return True
    End Function

End Class

Public Class StatementElement

    Public Sub New()
    End Sub
End Class
