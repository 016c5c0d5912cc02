' Represents one ACH bank-account definition and the payment plans that belong to it. The DataRow
' constructor decrypts the stored routing and account numbers and then runs a stored procedure to
' load the plans. Save works in the other direction: it encrypts those numbers into OleDb
' parameters and writes the definition first, so that a new record's ID exists before its child
' plans are saved or deleted. The State values on the definition and on each plan decide which
' writes take place.
Imports System.Data.OleDb
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects

Public Class ACHDefinition
    Private mID As Integer
    Private mUnitAccountID As Integer
    Private mName As String = ""
    Private mContactID As Integer
    Private mAccountType As ACHAccountTypes
    Private mRoutingNumber As String = ""
    Private mAccountNumber As String = ""
    Private mBankName As String = ""
    Private mIsActive As Boolean
    ''' <summary>
    ''' Elements are treated as ACHPaymentPlan wherever the list is enumerated, so adding any other
    ''' type makes those loops throw on the cast.
    ''' </summary>
    Private mPaymentPlans As New ArrayList
    Private mState As ObjectStates
    Private mIsAPIUser As Boolean
    Private mUserName As String

    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal Value As Integer)
            mID = Value
        End Set
    End Property
    Public Property UnitAccountID() As Integer
        Get
            Return mUnitAccountID
        End Get
        Set(ByVal Value As Integer)
            mUnitAccountID = Value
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
    Public Property BankName() As String
        Get
            Return mBankName
        End Get
        Set(Value As String)
            mBankName = Value
        End Set
    End Property
    Public Property ContactID() As Integer
        Get
            Return mContactID
        End Get
        Set(ByVal Value As Integer)
            mContactID = Value
        End Set
    End Property
    Public Property AccountType() As ACHAccountTypes
        Get
            Return mAccountType
        End Get
        Set(ByVal Value As ACHAccountTypes)
            mAccountType = Value
        End Set
    End Property
    Public Property RoutingNumber() As String
        Get
            Return mRoutingNumber
        End Get
        Set(ByVal Value As String)
            mRoutingNumber = Value
        End Set
    End Property
    Public Property AccountNumber() As String
        Get
            Return mAccountNumber
        End Get
        Set(ByVal Value As String)
            mAccountNumber = Value
        End Set
    End Property
    Public Property IsActive() As Boolean
        Get
            Return mIsActive
        End Get
        Set(ByVal Value As Boolean)
            mIsActive = Value
        End Set
    End Property
    Public Property PaymentPlans() As ArrayList
        Get
            Return mPaymentPlans
        End Get
        Set(ByVal Value As ArrayList)
            mPaymentPlans = Value
        End Set
    End Property
    Public Property State() As ObjectStates
        Get
            Return mState
        End Get
        Set(ByVal Value As ObjectStates)
            mState = Value
        End Set
    End Property
    Public ReadOnly Property ActivePaymentPlans() As Integer
        Get
            Dim mCount As Integer = 0
            ' Counts only plans whose IsActive flag is set. An empty list gives 0.
            For Each pp As ACHPaymentPlan In mPaymentPlans
                If pp.IsActive Then
                    mCount += 1
                End If
            Next
            Return mCount
        End Get
    End Property
    Public ReadOnly Property EnteredBy() As String
        Get
            ' Three outcomes: API user with a blank name gives "API User", API user "jo" gives
            ' "API User: jo", and a non-API user "jo" gives "Caliber User: jo".
            Return If(mIsAPIUser, IIf(String.IsNullOrWhiteSpace(mUserName), "API User", $"API User: {mUserName}"), $"Caliber User: {mUserName}")
        End Get
    End Property

    Public Sub New()
    End Sub
    Public Sub New(ByVal dr As DataRow)
        mID = xNullFunctions.iNull(dr("ACHDefinitionID"))
        mUnitAccountID = xNullFunctions.iNull(dr("UnitAccountID"))
        mName = xNullFunctions.sNull(dr("Name"))
        mContactID = xNullFunctions.iNull(dr("ContactID"))
        mAccountType = CType(xNullFunctions.iNull(dr("AccountType")), ACHAccountTypes)
        ' Both bank numbers are stored encrypted, so they are decrypted here and re-encrypted in
        ' LoadParameterValues before saving.
        mRoutingNumber = SharedObjects.DECRYPT64(xNullFunctions.sNull(dr("RoutingNumber")))
        mAccountNumber = SharedObjects.DECRYPT64(xNullFunctions.sNull(dr("AccountNumber")))
        mIsActive = CBool(xNullFunctions.bNull(dr("IsActive")))
        ' BankName is optional in the source table. IsApiUser and UserName below are read without
        ' a check and must be present.
        If dr.Table.Columns.Contains("BankName") Then mBankName = xNullFunctions.sNull(dr("BankName"))

        mIsAPIUser = CBool(xNullFunctions.bNull(dr("IsApiUser")))
        mUserName = xNullFunctions.sNull(dr("UserName"))

        mPaymentPlans.Clear()
        ' Loading plans queries the database during construction, using the ID read above.
        Call LoadPaymentPlans()
    End Sub

    Public Function ShowAsActive() As Boolean
        ' The first plan that decides the result wins. A one-time plan that is not Committed
        ' returns True at once, and the first recurring plan returns the definition's IsActive.
        ' For example, plans [OneTime Committed, Recurring] with IsActive False return False.
        ' Committed one-time plans are skipped, and an empty list gives False.
        For Each pp As ACHPaymentPlan In mPaymentPlans
            If pp.Type = ACHPaymentPlan.Types.OneTime Then
                If pp.OneTimeStatus <> ACHPaymentPlan.OneTimeStatuses.Committed Then Return True
            ElseIf pp.Type = ACHPaymentPlan.Types.Recurring Then
                Return mIsActive
            End If
        Next
        Return False
    End Function

    Private Sub LoadPaymentPlans()
        Dim ds As New DataSet
        Dim eMsg As String = ""
        Dim SQL As String = ""
        ' The definition ID is concatenated into the EXEC text, and the results land in a table
        ' named "PP" that the loop below reads.
        SQL = "EXEC LoadACHPaymentPlans " & xNullFunctions.iNull(mID)
        DT.SelectFill(SQL, "PP", ds, eMsg)

        For Each dr As DataRow In ds.Tables("PP").Rows
            Dim pp As New ACHPaymentPlan(dr)
            mPaymentPlans.Add(pp)
        Next
    End Sub

    Private Function LoadParameterValues() As OleDbParameter()
        Dim mAN As String = ""
        Dim mRN As String = ""

        mRN = SharedObjects.ENCRYPT64(mRoutingNumber)
        mAN = SharedObjects.ENCRYPT64(mAccountNumber)

        Dim p As New ArrayList
        ' Parameters are built in the order SaveACHDefinition expects. @NewID must stay last
        ' because Save reads the generated ID from the final array element.
        p.Add(BuildParam.BuildParam(OleDbType.Integer, mID, "@ACHDefinitionID", ParameterDirection.Input, 0))
        p.Add(BuildParam.BuildParam(OleDbType.Integer, mUnitAccountID, "@UnitAccountID", ParameterDirection.Input, 0))
        p.Add(BuildParam.BuildParam(OleDbType.VarChar, mName, "@Name", ParameterDirection.Input, 200))
        p.Add(BuildParam.BuildParam(OleDbType.Integer, mContactID, "@ContactID", ParameterDirection.Input, 0))
        p.Add(BuildParam.BuildParam(OleDbType.Integer, mAccountType, "@AccountType", ParameterDirection.Input, 0))
        p.Add(BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(mRN), "@RoutingNumber", ParameterDirection.Input, 50))
        p.Add(BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(mAN), "@AccountNumber", ParameterDirection.Input, 50))
        p.Add(BuildParam.BuildParam(OleDbType.VarChar, mBankName, "@BankName", ParameterDirection.Input, 50))
        p.Add(BuildParam.BuildParam(OleDbType.Boolean, mIsActive, "@IsActive", ParameterDirection.Input, 0))
        ' The saving user comes from gUsr.RefID, not from any field of this object.
        p.Add(BuildParam.BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
        p.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))

        Return DirectCast(p.ToArray(GetType(OleDbParameter)), OleDbParameter())

    End Function

    Public Function Save(ByRef eMsg As String) As Boolean

        Dim mCmd As OleDbParameter()
        mCmd = LoadParameterValues()

        ' Only New or Modified definitions are written. An unchanged definition skips this block
        ' but still has its plans processed below.
        If mState = ObjectStates.New Or mState = ObjectStates.Modified Then
            If Not DT.ExecuteSP("SaveACHDefinition", mCmd, eMsg) Then
                ' A failed definition save shows a message box and returns before any plan is
                ' touched.
                MsgBox(eMsg, vbExclamation + vbOKOnly, "Save Error")
                Return False
            Else
                ' The output ID is applied only when the record had no ID yet. For example, a new
                ' definition with mID 0 and a returned @NewID of 57 becomes ID 57, and each new or
                ' modified plan then gets ACHDefinitionID 57 before its own save.
                If mID <= 0 Then mID = xNullFunctions.iNull(mCmd(mCmd.Length - 1).Value)
            End If
        End If

        ' Save all payment plan records.
        For Each mPP As ACHPaymentPlan In mPaymentPlans
            If mPP.State = ObjectStates.New Or mPP.State = ObjectStates.Modified Then
                mPP.ACHDefinitionID = mID
                ' A failed plan save or delete stops here and returns False, with eMsg holding
                ' that plan call's message.
                If Not mPP.Save(eMsg) Then Return False
            ElseIf mPP.State = ObjectStates.Deleted Then
                If Not mPP.Delete(eMsg) Then Return False
            End If
        Next

        Return True

    End Function

End Class
