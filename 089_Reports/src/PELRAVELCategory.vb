''' <summary>
''' Groups account types under a category name and sums the amounts of a cost center's accounts that
''' belong to the category. Each Get...Total function matches every account in the cost center's
''' ChildAccounts against AccountTypes by AccountID. Depending on the function, it adds that
''' account's Total, one period's Total, or YTDTotal. The result is a PELRAVELTotal carrying the
''' cost center's ID, or Nothing when no account matched. Matching accounts that sum to zero
''' therefore give a total of 0, not Nothing. In the period version, a matching account with no
''' entry for that period adds nothing but still counts as a match. An account is added once for
''' each account type sharing its ID.
''' </summary>
Public Class PELRAVELCategory

    Private mCategoryName As String = ""
    Private mAccountTypes As ArrayList

    Private mCCTots As ArrayList
    Private mYTDCCTots As ArrayList

    Public Sub New(ByVal sName As String)
        mCategoryName = sName
    End Sub

    Public Property CategoryName() As [String]
        Get
            Return mCategoryName
        End Get
        Set(value As [String])
            mCategoryName = value
        End Set
    End Property

    Public Property AccountTypes() As ArrayList
        Get
            If mAccountTypes Is Nothing Then mAccountTypes = New ArrayList
            Return mAccountTypes
        End Get
        Set(value As ArrayList)
            mAccountTypes = value
        End Set
    End Property

    Public Function GetCostCenterTotal(ByVal cc As PELRAVELObject) As PELRAVELTotal
        Dim bCalc As Boolean = False
        Dim Tot As New Decimal(0)
        For Each sa As PELRAVELAccount In cc.ChildAccounts
            For Each ac As PELRAVELAccountType In AccountTypes
                If ac.AccountID = sa.AccountID Then
                    Tot += sa.Total
                    bCalc = True
                End If
            Next

        Next

        If bCalc Then
            Return New PELRAVELTotal() With {.ID = cc.CostCenterID, .Total = Tot}
        Else
            Return Nothing
        End If

    End Function

    Public Function GetPeriodCostCenterTotal(ByVal cc As PELRAVELObject, ByVal PeriodIndex As Integer) As PELRAVELTotal
        Dim bCalc As Boolean = False
        Dim Tot As New Decimal(0)
        For Each sa As PELRAVELAccount In cc.ChildAccounts
            For Each ac As PELRAVELAccountType In AccountTypes
                If ac.AccountID = sa.AccountID Then
                    Dim pa As PELRAVELPeriodAmounts = sa.GetPeriodAmount(PeriodIndex)
                    If Not (pa Is Nothing) Then
                        Tot += pa.Total
                    End If
                    bCalc = True
                End If
            Next

        Next

        If bCalc Then
            Return New PELRAVELTotal() With {.ID = cc.CostCenterID, .Total = Tot}
        Else
            Return Nothing
        End If

    End Function

    Public Function GetYTDCostCenterTotal(ByVal cc As PELRAVELObject) As PELRAVELTotal
        Dim bCalc As Boolean = False
        Dim Tot As New Decimal(0)
        For Each sa As PELRAVELAccount In cc.ChildAccounts
            For Each ac As PELRAVELAccountType In AccountTypes
                If ac.AccountID = sa.AccountID Then
                    Tot += sa.YTDTotal
                    bCalc = True
                End If
            Next

        Next

        If bCalc Then
            Return New PELRAVELTotal() With {.ID = cc.CostCenterID, .Total = Tot}
        Else
            Return Nothing
        End If

    End Function


End Class
