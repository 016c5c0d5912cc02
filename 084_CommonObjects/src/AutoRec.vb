Imports System.Data.OleDb

''' <summary>
''' One bank line read from an auto-reconciliation file (a cleared check, deposit or ACH entry),
''' stored in AutoRecItems for the reconciliation screen to match.
''' </summary>
Public Class AutoRecItem
    ''' <summary>The kind of bank line; stored as its number in AutoRecItems.ItemType.</summary>
    Public Enum ItemTypes
        Check
        Deposit
        Payment_ACH
        Deposit_ACH
        CheckVoid
        BouncedCheck
        CheckReturn
        DebitCard
        Receipt
        ReceiptCorrection
        LockBox
        IC_Deposit
        FeeDeposit
        ManualCheck
        Water
        Remittance
        Revenue
    End Enum

    Public Property ItemType As ItemTypes
    Public Property CheckNumber As String = ""
    Public Property CheckAmount As Decimal
    Public Property ClearedDate As Date
    Public Property Description As String = ""
    Public Property RefNumber As String = ""
    Public Property TranCode As String = ""
    Public Property IsInterest As Boolean
    Public Property IsFee As Boolean
End Class

''' <summary>The auto-rec lines of one bank account, saved together for the account's client.</summary>
Public Class AutoRec
    Public Property AccountNumber As String = ""
    Public Property AccountID As Integer
    Public Property ClientID As Integer
    Public Property EndDate As Date
    Public Property IsDeleted As Boolean
    Public Property AutoRecItems As New List(Of AutoRecItem)

    ''' <summary>
    ''' Writes each item through [SaveAutoRecItem]. Returns False with erMsg set at the first item
    ''' that fails; items written before it stay.
    ''' </summary>
    Public Function Save(ldt As CaliberData.Data, userID As Integer, ByRef erMsg As String) As Boolean
        Try
            For Each item As AutoRecItem In AutoRecItems
                Dim prms() As OleDbParameter = {
                    BuildParam.BuildParam(OleDbType.Integer, ClientID, "@ClientID"),
                    BuildParam.BuildParam(OleDbType.Integer, AccountID, "@AccountID"),
                    BuildParam.BuildParam(OleDbType.Integer, CInt(item.ItemType), "@ItemType"),
                    BuildParam.BuildParam(OleDbType.VarChar, item.CheckNumber, "@CheckNumber"),
                    BuildParam.BuildParam(OleDbType.Decimal, item.CheckAmount, "@CheckAmount"),
                    BuildParam.BuildParam(OleDbType.Date, item.ClearedDate, "@ClearedDate"),
                    BuildParam.BuildParam(OleDbType.VarChar, item.Description, "@Description"),
                    BuildParam.BuildParam(OleDbType.VarChar, item.RefNumber, "@RefNumber"),
                    BuildParam.BuildParam(OleDbType.VarChar, item.TranCode, "@TranCode"),
                    BuildParam.BuildParam(OleDbType.Boolean, item.IsInterest, "@IsInterest"),
                    BuildParam.BuildParam(OleDbType.Boolean, item.IsFee, "@IsFee"),
                    BuildParam.BuildParam(OleDbType.Date, If(EndDate = Date.MinValue, CObj(DBNull.Value), EndDate), "@EndDate"),
                    BuildParam.BuildParam(OleDbType.Integer, userID, "@UserID")}
                If Not ldt.ExecuteSP("[SaveAutoRecItem]", prms, erMsg) Then Return False
            Next
            Return True
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function
End Class
