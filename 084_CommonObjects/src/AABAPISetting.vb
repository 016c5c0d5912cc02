' Holds a bank ID, an authorization key string and a management company ID for one setting record,
' filled either through its properties or from a DataRow. The row constructor passes each cell
' through xNullFunctions, so null cells become that helper's defaults.
Imports System.Data.OleDb
Imports AlmeVo

Public Class AABAPISetting
    ''' <summary>
    ''' Starts at 0, and the key at an empty string, so an instance built with the parameterless
    ''' constructor has defined values. MgmtCoId has no initializer and stays Nothing until set.
    ''' </summary>
    Private mBankID As Integer = 0
    Private mELMENIAMgmtCoAuthKey As String = ""
    Private mMgmtCoId As String

    Public Property BankID As Integer
        Get
            Return mBankID
        End Get
        Set(value As Integer)
            mBankID = value
        End Set
    End Property

    Public Property ELMENIAMgmtCoAuthKey As String
        Get
            Return mELMENIAMgmtCoAuthKey
        End Get
        Set(value As String)
            mELMENIAMgmtCoAuthKey = value
        End Set
    End Property

    Public Property MgmtCoId As String
        Get
            Return mMgmtCoId
        End Get
        Set(value As String)
            mMgmtCoId = value
        End Set
    End Property
    Public Sub New()

    End Sub
    ''' <summary>
    ''' The BankID, ELMENIAMgmtCoAuthKey and MgmtCoId columns must all exist in the row's table, or the
    ''' indexer throws.
    ''' </summary>
    Public Sub New(dr As DataRow)
        mBankID = xNullFunctions.iNull(dr("BankID"))
        mELMENIAMgmtCoAuthKey = xNullFunctions.sNull(dr("ELMENIAMgmtCoAuthKey"))
        mMgmtCoId = xNullFunctions.sNull(dr("MgmtCoId"))
    End Sub
End Class
