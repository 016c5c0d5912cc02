' Represents one transaction account and loads or saves it through OleDb. The DataRow constructor
' reads seven columns unconditionally and four more only when the query supplies them, so the
' class can be filled from result sets of different shapes. Save builds a parameter list ending in
' an output @NewID and runs SaveTransactionAccount. It reports a failure in a message box and
' gives the generated ID to an account not yet saved. ToString returns the account name for
' display.
Imports AlmeVo
Imports System.Data.OleDb
Imports SharedObjects.Globals
Imports Caliber.Base.Globals

Public Class TransactionAccount

#Region " Properties "

  Private mTAcctID As Integer
  Public Property TAcctID() As Integer
    Get
      Return mTAcctID
    End Get
    Set(Value As Integer)
      mTAcctID = Value
    End Set
  End Property

  Private mSecDepositAcct As Boolean = False
  Public Property SecurityDepositAccount() As Boolean
    Get
      Return mSecDepositAcct
    End Get
    Set(Value As Boolean)
      mSecDepositAcct = Value
    End Set
  End Property

  Private mTAcctName As String
  Public Property TAcctName() As String
    Get
      Return mTAcctName
    End Get
    Set(Value As String)
      mTAcctName = Value
    End Set
  End Property

  ''' <summary>
  ''' Filled only from an optional TransCount column and otherwise stays 0. LoadDBParams does not
  ''' send it.
  ''' </summary>
  Private mTransactionCount As Integer = 0
  Public Property TransactionCount() As Integer
    Get
      Return mTransactionCount
    End Get
    Set(Value As Integer)
      mTransactionCount = Value
    End Set
  End Property

  Private mDescription As String
  Public Property Description() As String
    Get
      Return mDescription
    End Get
    Set(Value As String)
      mDescription = Value
    End Set
  End Property

  Private mDefaultLinkToClient As Boolean
  Public Property DefaultLinkToClient() As Boolean
    Get
      Return mDefaultLinkToClient
    End Get
    Set(Value As Boolean)
      mDefaultLinkToClient = Value
    End Set
  End Property

  Private mACHOutput As Boolean = False
  Public Property ACHOutputAccount() As Boolean
    Get
      Return mACHOutput
    End Get
    Set(Value As Boolean)
      mACHOutput = Value
    End Set
  End Property

  Private mIsDefault As Boolean
  Public Property IsDefault() As Boolean
    Get
      Return mIsDefault
    End Get
    Set(Value As Boolean)
      mIsDefault = Value
    End Set
  End Property

  Private mIsLinked As Boolean
  Public Property IsLinked() As Boolean
    Get
      Return mIsLinked
    End Get
    Set(Value As Boolean)
      mIsLinked = Value
    End Set
  End Property

  Private mInterestBearing As Boolean
  Public Property InterestBearing() As Boolean
    Get
      Return mInterestBearing
    End Get
    Set(Value As Boolean)
      mInterestBearing = Value
    End Set
  End Property

  Private mInterest As Decimal
  Public Property Interest() As Decimal
    Get
      Return mInterest
    End Get
    Set(Value As Decimal)
      mInterest = Value
    End Set
  End Property

  Private mIsCorpAcctTA As Boolean = False
  Public Property IsCorpAcctTA() As Boolean
    Get
      Return mIsCorpAcctTA
    End Get
    Set(Value As Boolean)
      mIsCorpAcctTA = Value
    End Set
  End Property

#End Region

#Region " ToString "

  ''' <summary>
  ''' Returns the name alone, which is Nothing for an account created with the empty constructor and
  ''' never named.
  ''' </summary>
  Public Overrides Function toString() As String
    Return mTAcctName
  End Function

#End Region

#Region " Constructors "

  Public Sub New()

  End Sub

  Public Property SystemTAcctID As String

  ''' <summary>
  ''' TAcctID through ACHOutputAccount must be present, or the DataRow indexer throws. The four
  ''' columns checked with Columns.Contains are optional, and each missing one leaves its field at
  ''' its declared default.
  ''' </summary>
  Public Sub New(dr As DataRow)
    mTAcctID = iNull(dr("TAcctID"))
    mTAcctName = sNull(dr("TAcctName"))
    mDescription = sNull(dr("Description"))
    mDefaultLinkToClient = bNull(dr("DefaultLinkToClient"))
    mInterestBearing = bNull(dr("InterestBearing"))
    mInterest = decNull(dr("Interest"))
    mACHOutput = bNull(dr("ACHOutputAccount"))
    If dr.Table.Columns.Contains("IsDefault") Then
      mIsDefault = bNull(dr("IsDefault"))
    End If
    If dr.Table.Columns.Contains("TransCount") Then
      mTransactionCount = iNull(dr("TransCount"))
    End If
    If dr.Table.Columns.Contains("SecDeposit") Then
      mSecDepositAcct = bNull(dr("SecDeposit"))
    End If
    If dr.Table.Columns.Contains("IsCorpAcctTA") Then
      mIsCorpAcctTA = bNull(dr("IsCorpAcctTA"))
    End If
  End Sub

#End Region

#Region " Database Interactions "

  Private Function LoadDBParams() As System.Data.OleDb.OleDbParameter()
    Dim params As ArrayList = New ArrayList
    params.Add(BuildParam(OleDbType.Integer, mTAcctID, "@TAcctID", ParameterDirection.Input))
    params.Add(BuildParam(OleDbType.VarChar, mTAcctName, "@TAcctName", ParameterDirection.Input, 200))
    params.Add(BuildParam(OleDbType.LongVarChar, mDescription, "@Description"))
    params.Add(BuildParam(OleDbType.Boolean, mDefaultLinkToClient, "@DefaultLinkToClient", ParameterDirection.Input))
    params.Add(BuildParam(OleDbType.Boolean, mInterestBearing, "@InterestBearing", ParameterDirection.Input))
    params.Add(BuildParam(OleDbType.Single, mInterest, "@Interest", ParameterDirection.Input))
    params.Add(BuildParam(OleDbType.Boolean, mIsDefault, "@IsDefault", ParameterDirection.Input))
    params.Add(BuildParam(OleDbType.Boolean, mACHOutput, "@ACHOutputAccount", ParameterDirection.Input))
    params.Add(BuildParam(OleDbType.Boolean, mSecDepositAcct, "@SecDeposit"))
    params.Add(BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID"))
    params.Add(BuildParam(OleDbType.Integer, mIsCorpAcctTA, "@IsCorpAcctTA"))
    params.Add(BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
    Return DirectCast(params.ToArray(GetType(OleDbParameter)), OleDbParameter())
  End Function

  ''' <summary>
  ''' The error text stays in a local, so a caller sees only False after the message box and cannot
  ''' read why the save failed. This differs from TimeMaterialEntry.Save, which returns the text
  ''' through its argument.
  ''' </summary>
  Public Function Save() As Boolean
    Dim eMsg As String = ""
    Dim params() As OleDbParameter = LoadDBParams()
    If Not DT.ExecuteSP("SaveTransactionAccount", params, eMsg) Then
      MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
      Return False
    Else
      ' Only an unsaved account, with an ID of 0 or below, adopts the output. For example, 0
      ' becomes 31 if the procedure returns 31, while an existing ID such as 8 is left as it is.
      If mTAcctID <= 0 Then mTAcctID = iNull(params(params.Length - 1).Value)
    End If
    Return True
  End Function

#End Region

End Class
