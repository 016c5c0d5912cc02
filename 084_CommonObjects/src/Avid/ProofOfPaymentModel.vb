' Carries a payment identifier, an encoded proof-of-payment string and a format label as
' read-write properties, each backed by its own private field.
Namespace Avid
''' <summary>
''' Stores values only. Nothing here decodes EncodedProofOfPayment or checks that it matches Format.
''' </summary>
Public Class ProofOfPaymentModel
    ''' <summary>
    ''' Reads 0 until assigned, as nothing initializes it.
    ''' </summary>
    Private mPaymentId As Integer
    Public Property PaymentId As Integer
        Get
            Return mPaymentId
        End Get
        Set(value As Integer)
            mPaymentId = value
        End Set
    End Property

    Private mEncodedProofOfPayment As String
    Public Property EncodedProofOfPayment As String
        Get
            Return mEncodedProofOfPayment
        End Get
        Set(value As String)
            mEncodedProofOfPayment = value
        End Set
    End Property

    ''' <summary>
    ''' Like mEncodedProofOfPayment, this reads Nothing until set, and the setter stores any string
    ''' unchanged.
    ''' </summary>
    Private mFormat As String
    Public Property Format As String
        Get
            Return mFormat
        End Get
        Set(value As String)
            mFormat = value
        End Set
    End Property

End Class
End Namespace
