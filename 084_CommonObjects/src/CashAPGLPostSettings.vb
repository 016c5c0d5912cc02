' Holds six yes/no choices, each with its own default, for what goes into a cash AP GL posting,
' together with a client id. The choices are stored as one string with one character per flag in a
' fixed order: payment string, payee, check number, invoice number, line item description, invoice
' amount. GetDBValueString writes that string and the string constructor reads it back by
' position, so both must keep the same order.
Imports AlmeVo.xNullFunctions

Public Class CashAPGLPostSettings
    Private mbIncludePayee As Boolean = True
    Private mbIncludeCheckNumber As Boolean = True
    Private mbIncludeInvoiceNumber As Boolean = True
    Private mbIncludeLineItemDesc As Boolean = False
    Private mbIncludePaymentString As Boolean = True
    Private mbIncludeInvoiceAmount As Boolean = True
    Private mClientID As Integer = 0

    Public Sub New()

    End Sub

    Public Sub New(ByVal value As String)
        ' A string shorter than five characters, including an empty one, leaves every flag at its
        ' field default.
        If sNull(value).Length < 5 Then Exit Sub
        mbIncludePaymentString = bNull(value.Substring(0, 1))
        mbIncludePayee = bNull(value.Substring(1, 1))
        mbIncludeCheckNumber = bNull(value.Substring(2, 1))
        mbIncludeInvoiceNumber = bNull(value.Substring(3, 1))
        mbIncludeLineItemDesc = bNull(value.Substring(4, 1))
        ' A five-character string has no invoice-amount position, so that flag is forced off here
        ' instead of keeping its default of True.
        If value.Length >= 6 Then
            mbIncludeInvoiceAmount = bNull(value.Substring(5, 1))
        Else
            mbIncludeInvoiceAmount = False
        End If
    End Sub

    ''' <summary>
    ''' Math.Abs keeps each digit unsigned, so each flag takes exactly one character and lines up
    ''' with the constructor's positions.
    ''' </summary>
    Public Function GetDBValueString() As String
        Return CStr(CStr(CStr(CStr(CStr(CStr("" _
            & Math.Abs(iNull(mbIncludePaymentString))) _
            & Math.Abs(iNull(mbIncludePayee))) _
            & Math.Abs(iNull(mbIncludeCheckNumber))) _
            & Math.Abs(iNull(mbIncludeInvoiceNumber))) _
            & Math.Abs(iNull(mbIncludeLineItemDesc))) _
            & Math.Abs(iNull(mbIncludeInvoiceAmount)))
    End Function
    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal Value As Integer)
            mClientID = Value
        End Set
    End Property
    Public Property IncludePaymentString() As Boolean
        Get
            Return mbIncludePaymentString
        End Get
        Set(ByVal Value As Boolean)
            mbIncludePaymentString = Value
        End Set
    End Property
    Public Property IncludeInvoiceAmount() As Boolean
        Get
            Return mbIncludeInvoiceAmount
        End Get
        Set(ByVal Value As Boolean)
            mbIncludeInvoiceAmount = Value
        End Set
    End Property
    Public Property IncludePayee() As Boolean
        Get
            Return mbIncludePayee
        End Get
        Set(ByVal Value As Boolean)
            mbIncludePayee = Value
        End Set
    End Property
    Public Property IncludeCheckNumber() As Boolean
        Get
            Return mbIncludeCheckNumber
        End Get
        Set(ByVal Value As Boolean)
            mbIncludeCheckNumber = Value
        End Set
    End Property
    Public Property IncludeInvoiceNumber() As Boolean
        Get
            Return mbIncludeInvoiceNumber
        End Get
        Set(ByVal Value As Boolean)
            mbIncludeInvoiceNumber = Value
        End Set
    End Property
    Public Property IncludeLineItemDesc() As Boolean
        Get
            Return mbIncludeLineItemDesc
        End Get
        Set(ByVal Value As Boolean)
            mbIncludeLineItemDesc = Value
        End Set
    End Property
    ''' <summary>
    ''' Copies all six flags but resets ClientID to 0, so the copy is not tied to the source's
    ''' client.
    ''' </summary>
    Public Function Clone() As CashAPGLPostSettings
        Return New CashAPGLPostSettings() With _
         {.ClientID = 0, _
          .IncludeCheckNumber = mbIncludeCheckNumber, _
          .IncludeInvoiceNumber = mbIncludeInvoiceNumber, _
          .IncludeLineItemDesc = mbIncludeLineItemDesc, _
          .IncludePayee = mbIncludePayee, _
          .IncludePaymentString = mbIncludePaymentString, _
          .IncludeInvoiceAmount = mbIncludeInvoiceAmount}
    End Function
End Class
