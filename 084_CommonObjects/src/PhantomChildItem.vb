' Holds the values of one invoice item and writes them to the database through a stored procedure.
' Save asks LoadDBParams for the parameter array, passes it to the procedure call, and then copies
' the key returned in the last parameter into ID. Failures come back as a False result with a
' message in erMsg, not as an exception. ClientCDAPAccountID is kept on the object but is not
' among the values sent.
Imports System.Data.OleDb
Imports AlmeVo
Imports SharedObjects
''' <summary>
''' One line of a PhantomInvoice transfer, stored through SaveCDInvoiceItem.
''' </summary>
Public Class PhantomChildItem
    Private mID As Integer = 0
    Private mPIInvoiceID As Integer = 0
    Private mRefNumber As String = ""
    Private mClientID As Integer = 0
    Private mAmount As Decimal = 0.0
    ''' <summary>
    ''' This account is not sent with the item. PhantomInvoice uses it as the credit account and as
    ''' the transfer's payment account.
    ''' </summary>
    Private mClientCDAPAccountID As Integer = 0
    Private mPaymentID As Integer = 0
    Private mInvoiceNumber As String = ""
    Private mIsDeleted As Boolean = False
    Public Sub New()

    End Sub

    Public Property ID As Integer
        Get
            Return mID
        End Get
        Set(ByVal value As Integer)
            mID = value
        End Set
    End Property
    Public Property ClientCDAPAccountID As Integer
        Get
            Return mClientCDAPAccountID
        End Get
        Set(ByVal value As Integer)
            mClientCDAPAccountID = value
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

    Public Property PIInvoiceID As Integer
        Get
            Return mPIInvoiceID
        End Get
        Set(ByVal value As Integer)
            mPIInvoiceID = value
        End Set
    End Property
    Public Property RefNumber As String
        Get
            Return mRefNumber
        End Get
        Set(ByVal value As String)
            mRefNumber = value
        End Set
    End Property

    Public Property InvoiceNumber As String
        Get
            Return mInvoiceNumber
        End Get
        Set(ByVal value As String)
            mInvoiceNumber = value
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
    Public Property Amount As Decimal
        Get
            Return mAmount
        End Get
        Set(ByVal value As Decimal)
            mAmount = value
        End Set
    End Property

    Public Property PaymentID As Integer
        Get
            Return mPaymentID
        End Get
        Set(ByVal value As Integer)
            mPaymentID = value
        End Set
    End Property

    ''' <summary>
    ''' Returns True only when the procedure call reports success and nothing throws. When the call
    ''' fails, erMsg holds whatever that call left in it. When an exception occurs, erMsg gets the
    ''' exception message.
    ''' </summary>
    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            Dim params() As OleDbParameter = LoadDBParams()
            If Not DT.ExecuteSP("[SaveCDInvoiceItem]", params, erMsg) Then
                Return False
            End If
            ' Reads @NewID by position, so it relies on LoadDBParams adding that output parameter
            ' last. Any parameter appended after it would be read here instead.
            mID = xNullFunctions.iNull(params(params.Length - 1).Value)

        Catch excp As Exception
            erMsg = excp.Message
            Return False
        End Try
        Return True

    End Function

    Private Function LoadDBParams() As OleDbParameter()

        Dim arParams As New ArrayList
        arParams.Add(BuildParam.BuildParam(OleDbType.Integer, mID, "@ID"))
        arParams.Add(BuildParam.BuildParam(OleDbType.Integer, mPIInvoiceID, "@CDInvoiceID"))
        arParams.Add(BuildParam.BuildParam(OleDbType.Integer, mClientID, "@ClientID"))
        arParams.Add(BuildParam.BuildParam(OleDbType.Decimal, mAmount, "@Amount"))
        ' RefNumber and InvoiceNumber are both declared as VarChar with size 255.
        arParams.Add(BuildParam.BuildParam(OleDbType.VarChar, mRefNumber, "@RefNumber", ParameterDirection.Input, 255))
        arParams.Add(BuildParam.BuildParam(OleDbType.VarChar, mInvoiceNumber, "@InvoiceNumber", ParameterDirection.Input, 255))
        arParams.Add(BuildParam.BuildParam(OleDbType.Integer, mPaymentID, "@PaymentID", ParameterDirection.Input))
        arParams.Add(BuildParam.BuildParam(OleDbType.Boolean, mIsDeleted, "@IsDeleted"))
        ' The user ID comes from gUsr.RefID when the parameters are built, not from a value stored
        ' on the item.
        arParams.Add(BuildParam.BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID"))
        arParams.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))


        ' ToArray with a type argument builds an array of OleDbParameter, and the cast gives it
        ' the function's return type.
        Return CType(arParams.ToArray(GetType(OleDbParameter)), OleDbParameter())

    End Function


End Class
