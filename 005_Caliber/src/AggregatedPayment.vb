''' <summary>
''' Bundles a client account collection, an account payment collection, a payment and a legacy
''' payment object so they can be passed around as one value. The constructor sets all four once,
''' and they are exposed only through read-only properties. There are no checks, so any of them is
''' Nothing if the caller passed Nothing.
''' </summary>
Public Class AggregatedPayment
    Private mAccountCollection As APVBCheckPrinting.ClientAccountCollection
    Private mAccountPaymentCollection As APVBCheckPrinting.AccountPaymentCollection
    Private mPayment As Abstracts.AP.Payments.PaymentABS
    Private mLegacyPayment As APClasses.Payment

    ''' <summary>
    ''' Arguments are stored with no validation, and the getters return exactly what was stored
    ''' here.
    ''' </summary>
    Public Sub New(oAccountCollection As APVBCheckPrinting.ClientAccountCollection, oPaymentCollection As APVBCheckPrinting.AccountPaymentCollection, oPayment As Abstracts.AP.Payments.PaymentABS, oLegacyPayment As APClasses.Payment)
        mAccountCollection = oAccountCollection
        mAccountPaymentCollection = oPaymentCollection
        mPayment = oPayment
        mLegacyPayment = oLegacyPayment
    End Sub

    Public ReadOnly Property Payment As Abstracts.AP.Payments.PaymentABS
        Get
            Return Me.mPayment
        End Get
    End Property

    Public ReadOnly Property ClientAccountCollection As APVBCheckPrinting.ClientAccountCollection
        Get
            Return Me.mAccountCollection
        End Get
    End Property

    Public ReadOnly Property AccountPaymentCollection As APVBCheckPrinting.AccountPaymentCollection
        Get
            Return Me.mAccountPaymentCollection
        End Get
    End Property

    Public ReadOnly Property LegacyPayment As APClasses.Payment
        Get
            Return Me.mLegacyPayment
        End Get
    End Property
End Class
