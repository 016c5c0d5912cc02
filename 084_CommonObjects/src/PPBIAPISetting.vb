' Holds a BankID together with a PPBIAPI code and a QUAVENO password. The DataRow constructor
' fills all three at once and passes both text columns through DECRYPT64, while the parameterless
' constructor leaves the initial values for callers to set through the properties.
Option Strict On
Option Explicit On

Imports CaliberData
Imports SharedObjects
Imports AlmeVo.xNullFunctions
Imports DataVaultSDK.MODELS

Public Class PPBIAPISetting

    Private mBankID As Integer = 0
    Private mPPBIAPICode As String = ""
    Private mQUAVENOPassword As String = ""

    Public Property BankID() As Integer
        Set(ByVal value As Integer)
            mBankID = value
        End Set
        Get
            Return mBankID
        End Get
    End Property

    Public Property PPBIAPICode() As String
        Set(ByVal value As String)
            mPPBIAPICode = value
        End Set
        Get
            Return mPPBIAPICode
        End Get
    End Property

    Public Property QUAVENOPassword() As String
        Set(ByVal value As String)
            mQUAVENOPassword = value
        End Set
        Get
            Return mQUAVENOPassword
        End Get
    End Property

    Public Sub New()


    End Sub

    Public Sub New(ByVal dr As DataRow)

        mBankID = CInt(iNull(dr.Item("BankID"), 0))
        mPPBIAPICode = DECRYPT64(sNull(dr.Item("PPBIAPICode"), 0))
        ' QUAVENOPassword is read from the PPBIPWD column, not from a column of the same name.
        mQUAVENOPassword = DECRYPT64(sNull(dr.Item("PPBIPWD"), 0))

    End Sub

End Class
