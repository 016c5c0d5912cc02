' Holds one time-and-materials line of a problem record and moves it to and from the database. The
' DataRow constructor fills every field from a query row. Save packs the fields and the global
' user's RefID into OleDb parameters for the SaveTimeMaterialsEntry procedure, then takes the
' generated key from the output parameter. Delete removes the row through the generic DeleteObject
' procedure, using the key that the constructor or Save set. The parameter array built for a save
' is kept in mParams so that Save can read the output value after the call.
Imports AlmeVo
Imports Microsoft.VisualBasic
Imports System
Imports System.Data.OleDb
Imports SharedObjects.Globals
Imports Caliber.Base.Globals

Public Class TimeMaterialEntry

#Region "Properties"

  Private mTMID As Integer
  Public Property TMID() As Integer
    Get
      Return mTMID
    End Get
    Set(Value As Integer)
      mTMID = Value
    End Set
  End Property

  Private mProblemID As Integer
  Public Property ProblemID() As Integer
    Get
      Return mProblemID
    End Get
    Set(Value As Integer)
      mProblemID = Value
    End Set
  End Property

  ''' <summary>
  ''' Stored and sent as an integer. Load converts the column into this enum, and save passes it
  ''' back as OleDbType.Integer.
  ''' </summary>
  Private mType As TimeMaterialTypes
  Public Property Type() As TimeMaterialTypes
    Get
      Return mType
    End Get
    Set(Value As TimeMaterialTypes)
      mType = Value
    End Set
  End Property

  Private mRefID As Integer
  Public Property RefID() As Integer
    Get
      Return mRefID
    End Get
    Set(Value As Integer)
      mRefID = Value
    End Set
  End Property

  Private mPartNumber As String
  Public Property PartNumber() As String
    Get
      Return mPartNumber
    End Get
    Set(Value As String)
      mPartNumber = Value
    End Set
  End Property

  Private mName As String
  Public Property Name() As String
    Get
      Return mName
    End Get
    Set(Value As String)
      mName = Value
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

  Private mDate As Date
  Public Property [Date]() As Date
    Get
      Return mDate
    End Get
    Set(Value As Date)
      mDate = Value
    End Set
  End Property

  Private mQuantity As Decimal
  Public Property Quantity() As Decimal
    Get
      Return mQuantity
    End Get
    Set(Value As Decimal)
      mQuantity = Value
    End Set
  End Property

  Private mUnitCost As Decimal
  Public Property UnitCost() As Decimal
    Get
      Return mUnitCost
    End Get
    Set(Value As Decimal)
      mUnitCost = Value
    End Set
  End Property

  Private mTotalCost As Decimal
  Public Property TotalCost() As Decimal
    Get
      Return mTotalCost
    End Get
    Set(Value As Decimal)
      mTotalCost = Value
    End Set
  End Property

  Private mInvoiced As Boolean
  Public Property Invoiced() As Boolean
    Get
      Return mInvoiced
    End Get
    Set(Value As Boolean)
      mInvoiced = Value
    End Set
  End Property

  Private mLocation As String
  Public Property Location() As String
    Get
      Return mLocation
    End Get
    Set(Value As String)
      mLocation = Value
    End Set
  End Property

  ''' <summary>
  ''' Category is only read from the row. LoadDBParameters sends CategoryID and not this text.
  ''' </summary>
  Private mCategory As String
  Public Property Category() As String
    Get
      Return mCategory
    End Get
    Set(Value As String)
      mCategory = Value
    End Set
  End Property

  Private mCategoryID As Integer
  Public Property CategoryID() As Integer
    Get
      Return mCategoryID
    End Get
    Set(Value As Integer)
      mCategoryID = Value
    End Set
  End Property

  Private mSalesTax As Boolean
  Public Property SalesTax() As Boolean
    Get
      Return mSalesTax
    End Get
    Set(Value As Boolean)
      mSalesTax = Value
    End Set
  End Property

#End Region

#Region "Constructors"

  Public Sub New()

  End Sub

  ''' <summary>
  ''' Every column named here must exist in the row's table, because the DataRow indexer throws on
  ''' an unknown column name. No column is optional, unlike in TransactionAccount.
  ''' </summary>
  Public Sub New(dr As DataRow)
    mTMID = iNull(dr("TMID"))
    mProblemID = iNull(dr("ProblemID"))
    ' The integer column becomes the enum directly. Because several names share a value, a stored
    ' 1 comes back as Materials whichever of NewPart or RepairedPart was set. A number outside 0
    ' to 2 is kept as a bare value.
    mType = iNull(dr("Type"))
    mRefID = iNull(dr("RefID"))
    mPartNumber = sNull(dr("PartNumber"))
    mName = sNull(dr("Name"))
    mDescription = sNull(dr("Description"))
    mDate = dNull(dr("Date"))
    mQuantity = decNull(dr("Quantity"))
    mUnitCost = decNull(dr("UnitCost"))
    mTotalCost = decNull(dr("TotalCost"))
    mInvoiced = bNull(dr("Invoiced"))
    mLocation = sNull(dr("Location"))
    mCategory = sNull(dr("Category"))
    mCategoryID = iNull(dr("CategoryID"))
    mSalesTax = bNull(dr("SalesTax"))
  End Sub

#End Region

#Region "Database Interactions"

  Private Function LoadDBParameters() As OleDbParameter()
    Dim params As ArrayList = New ArrayList From {
      BuildParam(OleDbType.Integer, mTMID, "@TMID"),
      BuildParam(OleDbType.Integer, mProblemID, "@ProblemID"),
      BuildParam(OleDbType.Integer, mType, "@Type"),
      BuildParam(OleDbType.Integer, mRefID, "@RefID"),
      BuildParam(OleDbType.VarChar, mPartNumber, "@PartNumber", ParameterDirection.Input, 50),
      BuildParam(OleDbType.VarChar, mName, "@Name", ParameterDirection.Input, 100),
      BuildParam(OleDbType.LongVarChar, mDescription, "@Description"),
      BuildParam(OleDbType.Date, mDate, "@Date", ParameterDirection.Input, 50),
      BuildParam(OleDbType.Decimal, mQuantity, "@Quantity"),
      BuildParam(OleDbType.Decimal, mUnitCost, "@UnitCost"),
      BuildParam(OleDbType.Decimal, mTotalCost, "@TotalCost"),
      BuildParam(OleDbType.Boolean, mInvoiced, "@Invoiced"),
      BuildParam(OleDbType.VarChar, mLocation, "@Location", ParameterDirection.Input, 100),
      BuildParam(OleDbType.Integer, mCategoryID, "@CategoryID"),
      BuildParam(OleDbType.Boolean, mSalesTax, "@SalesTax"),
      BuildParam(OleDbType.Integer, gUsr.RefID, "@EmployeeID"),
      BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)
    }
    Return params.ToArray(GetType(OleDbParameter))
  End Function


  Public Function Save(ByRef eMsg As String) As Boolean
    ' Kept in the field so the output parameter can still be read after ExecuteSP returns.
    mParams = LoadDBParameters()
    If Not DT.ExecuteSP("SaveTimeMaterialsEntry", mParams, eMsg) Then
      MsgBox(eMsg, vbExclamation, "Save Error")
      Return False
    Else
      If mTMID <= 0 Then mTMID = iNull(mParams(mParams.Length - 1).Value)
    End If
    Return True
  End Function

  Public Function Delete(ByRef eMsg As String) As Boolean
    Dim SaveString As String = ""
    ' Only integers are concatenated into the command. For example, TMID 42 and user RefID 7 give
    ' "EXEC DeleteObject <object type>, 42, 7", with the first number taken from
    ' ObjectTypes.TimeMaterialEntry.
    SaveString = "EXEC DeleteObject " & iNull(ObjectTypes.TimeMaterialEntry) & ", " & iNull(mTMID) & ", " & iNull(gUsr.RefID)
    ' Any error text from ExecuteSQL is left in eMsg for the caller; the return value is False
    ' when error text was given.
    eMsg = ""
    DT.ExecuteSQL(SaveString, eMsg)
    Return String.IsNullOrEmpty(eMsg)
  End Function

  ''' <summary>
  ''' Holds the parameters from the latest Save. It is Nothing until Save is first called.
  ''' </summary>
  Private mParams() As OleDbParameter

#End Region

#Region "Enumerations"

  Public Enum TimeMaterialTypes
    Time = 0
    Materials = 1
    Services = 2
      ' The names the maintenance problem form (005 frmProblem) uses: labour is time, new and repaired parts are materials.
      Labor = Time
      NewPart = Materials
      RepairedPart = Materials
  End Enum

#End Region

End Class
