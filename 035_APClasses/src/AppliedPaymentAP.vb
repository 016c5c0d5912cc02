' Maps one record linking a payment to an invoice line item, a GL account and a cost center
' between a DataRow, this object's properties and the SaveAppliedPaymentAP stored procedure. One
' constructor only sets up the Data instance and user ID for a new record, and the other also
' copies column values from a loaded row. Save builds the parameters from the current property
' values, runs the procedure through lDT and takes the new key from the output parameter. Dispose
' sets lDT to Nothing, so Save cannot run after disposal.
Imports AlmeVo.Enums
Imports System.Data.OleDb
Imports AlmeVo.xNullFunctions
Imports AlmeVo.BuildParam
Imports CaliberData
Imports Serilog.Core
Imports Serilog
Imports LoggingService

Partial Public Class AppliedPaymentAP

  Implements IDisposable

  Public Property ID As Integer
  Public Property PaymentID As Integer
  Public Property InvoiceID As Integer
  Public Property LineItemID As Integer
  Public Property PaymentGLAccount As Integer
  Public Property CostCenterID As Integer
  Public Property Amount As Decimal
  Public Property GLTransactionID As Integer
  Public Property VendorCredit As Boolean = False
  Public Property Desc As String = ""
  ''' <summary>
  ''' Data access object created by each constructor and released in Dispose; Save runs the
  ''' procedure through it.
  ''' </summary>
  Private lDT As Data
  Private mUserID As Integer

  ''' <summary>
  ''' Leaves every key and Amount at 0, so properties must be set before Save.
  ''' </summary>
  Public Sub New(ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As ConnectionTypes, ByRef UserID As Integer)
    lDT = New Data(cnString, wsURLStr, cnType)
    mUserID = UserID
  End Sub

  Public Sub New(ByVal dr As DataRow, ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As ConnectionTypes, ByVal UserID As Integer)
    lDT = New Data(cnString, wsURLStr, cnType)
    mUserID = UserID
    ' Each column is read through iNull or decNull with 0 as the fallback argument.
    ID = iNull(dr.Item("ID"), 0)
    PaymentID = iNull(dr.Item("PaymentID"), 0)
    InvoiceID = iNull(dr.Item("InvoiceID"), 0)
    LineItemID = iNull(dr.Item("LineItemID"), 0)
    PaymentGLAccount = iNull(dr.Item("PaymentGLAccount"), 0)
    CostCenterID = iNull(dr.Item("CostCenterID"), 0)
    Amount = decNull(dr.Item("Amount"), 0)
    GLTransactionID = iNull(dr.Item("GLTransactionID"), 0)
  End Sub

  Private Function LoadDBParameters() As OleDbParameter()
    Dim [paramArray] = New ArrayList From {
      BuildParam(OleDbType.Integer, ID, "@ID", ParameterDirection.Input),
      BuildParam(OleDbType.Integer, PaymentID, "@PaymentID", ParameterDirection.Input),
      BuildParam(OleDbType.Integer, InvoiceID, "@InvoiceID", ParameterDirection.Input),
      BuildParam(OleDbType.Integer, LineItemID, "@LineItemID", ParameterDirection.Input),
      BuildParam(OleDbType.Integer, PaymentGLAccount, "@PaymentGLAccount", ParameterDirection.Input),
      BuildParam(OleDbType.Integer, CostCenterID, "@CostCenterID", ParameterDirection.Input),
      BuildParam(OleDbType.Decimal, Amount, "@Amount", ParameterDirection.Input),
      BuildParam(OleDbType.Integer, GLTransactionID, "@GLTransactionID", ParameterDirection.Input),
      BuildParam(OleDbType.Integer, mUserID, "@UserID", ParameterDirection.Input),
      BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)
      }
    ' ToArray with an element type turns the untyped ArrayList into an array of OleDbParameter.
    Return [paramArray].ToArray(GetType(OleDbParameter))
  End Function

  Public Function Save(ByRef eMsg As String) As Boolean
    Dim params As OleDb.OleDbParameter() = LoadDBParameters()
    eMsg = ""
    If Not lDT.ExecuteSP("SaveAppliedPaymentAP", params, eMsg) Then
      MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
      Return False
    Else
      ' An ID of 0 here means no key came back, and it is reported as a failure.
      ID = iNull(params(params.Length - 1).Value, 0)
      If ID = 0 Then
        eMsg = "Transaction failed for an unknown reason."
        Return False
      Else
        Return True
      End If
    End If
  End Function

#Region "IDisposable Support"
  Private disposedValue As Boolean ' To detect redundant calls

  ' IDisposable
  Protected Overridable Sub Dispose(disposing As Boolean)
    ' The release runs at most once, and the flag is set even when disposing is False.
    If Not Me.disposedValue Then
      If disposing Then
        ' Any exception from releasing lDT is discarded, so Dispose itself does not throw.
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

  Public Sub Dispose() Implements IDisposable.Dispose
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub

#End Region

End Class
