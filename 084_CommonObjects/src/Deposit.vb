' Holds one deposit header, fills its line items on demand, and saves the header together with its
' items and contributors. The row constructor copies the header columns, LoadItems runs
' LoadDepositItems for the current mDepositID, and Save sends the header through SaveDeposit
' before touching any child. The header has to go first because a new deposit only learns its ID
' from the @NewID output. That ID is then copied into every DepositItem and DepositContributor
' before each one saves itself.
Imports AlmeVo
Imports SharedObjects

Public Class Deposit
    Private mDepositID As Integer
    Private mDepositDate As Date
    Private mClientID As Integer
    Private mBankAccountID As Integer
    Private mIsOpen As Boolean
    Private mSlipBLOB() As Byte
    Private mSlip As Bitmap
    Private mDepositItems As New ArrayList
    Private mContributors As New ArrayList
    Private mParams() As OleDb.OleDbParameter
    ''' <summary>
    ''' ClientName, AccountName and OpenDate are filled only by the row constructor and are not
    ''' among the parameters Save sends.
    ''' </summary>
    Private mClientName As String
    Private mAccountName As String
    Private mOpenDate As Date

    Public Property DepositID() As Integer
        Get
            Return mDepositID
        End Get
        Set(ByVal Value As Integer)
            mDepositID = Value
        End Set
    End Property

    Public Property DepositDate() As Date
        Get
            Return mDepositDate
        End Get
        Set(ByVal Value As Date)
            mDepositDate = Value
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

    Public Property BankAccountID() As Integer
        Get
            Return mBankAccountID
        End Get
        Set(ByVal Value As Integer)
            mBankAccountID = Value
        End Set
    End Property

    Public Property IsOpen() As Boolean
        Get
            Return mIsOpen
        End Get
        Set(ByVal Value As Boolean)
            mIsOpen = Value
        End Set
    End Property

    Public Property SlipBLOB() As Byte()
        Get
            Return mSlipBLOB
        End Get
        Set(ByVal Value As Byte())
            mSlipBLOB = Value
        End Set
    End Property

    Public Property Slip() As Bitmap
        Get
            Return mSlip
        End Get
        Set(ByVal Value As Bitmap)
            mSlip = Value
        End Set
    End Property

    Public Property DepositItems() As ArrayList
        Get
            ' An empty list triggers LoadItems on every read, so a deposit with no items queries
            ' again each time, and assigning an empty list through the setter also leads to a
            ' reload on the next read.
            If mDepositItems.Count = 0 Then LoadItems()
            Return mDepositItems
        End Get
        Set(ByVal Value As ArrayList)
            mDepositItems = Value
        End Set
    End Property

    Public Property Contributors() As ArrayList
        Get
            Return mContributors
        End Get
        Set(ByVal Value As ArrayList)
            mContributors = Value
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

    Public Property AccountName() As String
        Get
            Return mAccountName
        End Get
        Set(ByVal Value As String)
            mAccountName = Value
        End Set
    End Property

    Public Property OpenDate() As Date
        Get
            Return mOpenDate
        End Get
        Set(ByVal Value As Date)
            mOpenDate = Value
        End Set
    End Property


    Public Sub New()

    End Sub

    Public Sub New(ByVal dr As DataRow)
        mDepositID = xNullFunctions.iNull(dr("DepositID"), 0, True)
        mDepositDate = xNullFunctions.dNull(dr("DepositDate"), 0, True)
        mClientID = xNullFunctions.iNull(dr("ClientID"), 0, True)
        mBankAccountID = xNullFunctions.iNull(dr("BankAccountID"), 0, True)
        mIsOpen = xNullFunctions.bNull(dr("IsOpen"), 0, True)
        mClientName = xNullFunctions.sNull(dr("ClientName"), 0, True)
        mAccountName = xNullFunctions.sNull(dr("AccountName"), 0, True)
        mOpenDate = xNullFunctions.dNull(dr("OpenDate"), 0, True)
    End Sub

    Public Sub LoadItems()
        ' Clearing first keeps repeated calls from adding the same items twice.
        mDepositItems.Clear()
        Dim ds As New DataSet
        Dim eMsg As String = ""
        Dim sSQL As String = ""

        sSQL = "EXEC LoadDepositItems " & xNullFunctions.iNull(mDepositID, 1, True)
        ' If the query reports failure or returns no DI table, the list stays empty and the
        ' DepositItems getter tries again on its next read.
        If DT.SelectFill(sSQL, "DI", ds, eMsg) Then
            If Not ds.Tables("DI") Is Nothing Then
                For Each dr As DataRow In ds.Tables("DI").Rows
                    mDepositItems.Add(New DepositItem(dr))
                Next
            End If
        End If

    End Sub

    Private Function LoadDBParams() As OleDb.OleDbParameter()
        Dim params As ArrayList = New ArrayList
        ' Save relies on @NewID staying the last entry, so any new parameter belongs above it.
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mDepositID, "@DepositID", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Date, mDepositDate, "@DepositDate", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mBankAccountID, "@BankAccountID", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsOpen, "@IsOpen", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))
        Return params.ToArray(GetType(OleDb.OleDbParameter))
    End Function

    Public Function Save(ByRef eMsg As String) As Boolean
        mParams = LoadDBParams()
        If DT.ExecuteSP("SaveDeposit", mParams, eMsg) Then
            ' Only a new deposit (ID 0 or less) takes the generated key: with mDepositID = 0 and
            ' @NewID returned as 57, the deposit becomes 57 and every child below is stamped with
            ' 57; an existing ID is kept.
            If mDepositID <= 0 Then mDepositID = xNullFunctions.iNull(mParams(mParams.Length - 1).Value, 0, True)
            ' A failing child does not stop the loops; the rest still save and the method reports
            ' False at the end.
            Dim allSaved As Boolean = True
            ' Reading DepositItems goes through the lazy getter, so an empty in-memory list first
            ' reloads items for the now-known ID. eMsg is shared by every item, so after several
            ' failures it holds what the last one left.
            For Each di As DepositItem In DepositItems
                di.DepositID = mDepositID
                If Not di.Save(eMsg) Then allSaved = False
            Next

            For Each dc As DepositContributor In Contributors
                dc.DepositID = mDepositID
                ' DepositContributor.Save takes no message argument, so a contributor failure
                ' lowers the result without adding text to eMsg.
                If Not dc.Save() Then allSaved = False
            Next
            Return allSaved
        Else
            Return False
        End If
    End Function

End Class
