Imports AlmeVo.xNullFunctions

''' <summary>
''' A client as the invoice entry lookups list it: one row of EXEC [LoadAllAssignedClients]. Each row gives
''' two of these, one for the name lookup and one (bShowCode) for the code lookup beside it; the text
''' shown is the name or the code. Columns the row lacks leave their default. PaymentWorkflowDef is
''' loaded on demand and cached here by the form.
''' </summary>
Public Class InvoiceClient
    Private ReadOnly mShowCode As Boolean

    Public Sub New(dr As DataRow, bShowCode As Boolean)
        mShowCode = bShowCode
        ClientID = iNull(Col(dr, "ClientID"))
        ClientName = sNull(Col(dr, "ClientName"))
        ClientCode = sNull(Col(dr, "ClientCode"))
        APBasis = CType(iNull(Col(dr, "APBasis")), AlmeVo.Enums.AccountingBasis)
        APAccountID = iNull(Col(dr, "APAccountID"))
        LastPaymentGLAccountID1 = iNull(If(Col(dr, "LastPaymentGLAccountID1"), Col(dr, "LastPaymentGLAccountID")))
        LastPaymentCCID = iNull(Col(dr, "LastPaymentCCID"))
        CentralDisbursing = bNull(Col(dr, "CentralDisbursing"))
        IsRentalClient = iNull(Col(dr, "IsRentalClient"))
        DefaultPaymentGLAccountID = iNull(Col(dr, "DefaultPaymentGLAccountID"))
    End Sub

    Private Shared Function Col(dr As DataRow, name As String) As Object
        Return If(dr.Table.Columns.Contains(name), dr(name), Nothing)
    End Function

    Public Property ClientID As Integer
    Public Property ClientName As String
    Public Property ClientCode As String
    Public Property APBasis As AlmeVo.Enums.AccountingBasis
    Public Property APAccountID As Integer
    Public Property LastPaymentGLAccountID1 As Integer
    Public Property LastPaymentCCID As Integer
    ''' <summary>The client's payments go through central disbursing.</summary>
    Public Property CentralDisbursing As Boolean
    ''' <summary>The client's main module (IsRentalClient column): 1 for a rental client, 0 for none.</summary>
    Public Property IsRentalClient As Integer
    ''' <summary>The bank account the client's payments go out of unless one is chosen (0: none).</summary>
    Public Property DefaultPaymentGLAccountID As Integer
    Public Property PaymentWorkflowDef As Common_Objects.PaymentWorkflowDefinition

    Public Overrides Function ToString() As String
        Return If(mShowCode, ClientCode, ClientName)
    End Function
End Class
