' Links one employee to a deposit and saves that link by running SaveDepositContributor with DCID,
' DepositID and EmployeeID concatenated into the command text in that order. Deposit.Save sets
' DepositID before calling Save.
Imports CaliberData
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports System.Data.OleDb

Public Class DepositContributor
    Private mDCID As Integer
    Private mDepositID As Integer
    Private mEmployeeID As Integer

    Public Property DCID() As Integer
        Get
            Return mDCID
        End Get
        Set(ByVal Value As Integer)
            mDCID = Value
        End Set
    End Property

    Public Property DepositID() As Integer
        Get
            Return mDepositID
        End Get
        Set(ByVal Value As Integer)
            mDepositID = Value
        End Set
    End Property

    Public Property EmployeeID() As Integer
        Get
            Return mEmployeeID
        End Get
        Set(ByVal Value As Integer)
            mEmployeeID = Value
        End Set
    End Property

    Public Sub New()

    End Sub

    Public Sub New(ByVal dr As DataRow)
        mDCID = iNull(dr("DCID"), 0, True)
        mDepositID = iNull(dr("DepositID"), 0, True)
        mEmployeeID = iNull(dr("EmployeeID"), 0, True)
    End Sub

    Public Function Save() As Boolean
        Dim eMsg As String = ""
        Dim sSQL As String = ""

        sSQL = "EXEC SaveDepositContributor " & iNull(mDCID, 1, True) & _
         ", " & iNull(mDepositID, 1, True) & _
         ", " & iNull(mEmployeeID, 1, True)

        ' The error text stays in a local and is discarded, so callers see only True or False.
        Return DT.ExecuteSQL(sSQL, eMsg, Nothing)

    End Function

End Class
