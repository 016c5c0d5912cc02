''' <summary>
''' Groups account types under one category and works out, for a given cost center, the sum of that
''' cost center's accounts that fall in the category. The three total functions follow one pattern.
''' Each CCAccount in the cost center whose AccountID equals an AccountID in AccountTypes is added.
''' The sum is returned in a CCTotal tagged with the cost center's ID. They return Nothing when no
''' account matched, so a caller can tell a missing category from a zero sum.
''' </summary>
Public Class CCCategory

#Region "Variables"
    '******************************************************************************************
    ' Name: Category
    ' Summary: The name of the Category (assets, liabilities, etc)
    ' Created: 01.27.05    Updated:
    '******************************************************************************************
    Private mCategoryName As String = ""
    Private mAccountTypes As System.Collections.ArrayList
    Private mCCTots As System.Collections.ArrayList
    Private mYTDCCTots As System.Collections.ArrayList
    Private mCategoryID As Integer = 0
#End Region

#Region "Methods"
    Public Sub New(ByVal sName As String)
        MyBase.New()
        mCategoryName = sName
    End Sub

#End Region

#Region "Properties"
    Public Property CategoryName() As String
        Get
            Return mCategoryName
        End Get
        Set(ByVal Value As String)
            mCategoryName = Value
        End Set
    End Property

    Public Property AccountTypes() As System.Collections.ArrayList
        Get
            If mAccountTypes Is Nothing Then
                mAccountTypes = New System.Collections.ArrayList
            End If
            Return mAccountTypes
        End Get
        Set(ByVal Value As System.Collections.ArrayList)
            mAccountTypes = Value
        End Set
    End Property

    Public Property CategoryID() As Integer
        Get
            Return mCategoryID
        End Get
        Set(ByVal Value As Integer)
            mCategoryID = Value
        End Set
    End Property

    ''' <summary>
    ''' Compares every account with every account type, and an account is added once for each type
    ''' that matches it. For example, accounts 7 (Total 100) and 9 (Total 50), with types 7 and 8,
    ''' give a CCTotal of 100.
    ''' </summary>
    Public Function GetCostCenterTotal(ByVal cc As CostCenter) As CCTotal

        Dim sum As Decimal
        Dim bFound As Boolean = False
        For Each acct As CCAccount In cc.ChildAccounts
            For Each at As CCAccountType In AccountTypes
                If at.AccountID = acct.AccountID Then
                    sum += acct.Total
                    bFound = True
                End If
            Next
        Next

        If bFound Then
            Dim Total As New CCTotal
            Total.ID = cc.CostCenterID
            Total.Total = sum
            Return Total
        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' Uses the same matching as GetCostCenterTotal but sums the amount for one period. A matched
    ''' account with no entry for PeriodIndex still sets bFound, so the result is a CCTotal of 0
    ''' rather than Nothing.
    ''' </summary>
    Public Function GetPeriodCostCenterTotal(ByVal cc As CostCenter, ByVal PeriodIndex As Integer) As CCTotal

        Dim sum As Decimal
        Dim bFound As Boolean = False
        For Each acct As CCAccount In cc.ChildAccounts

            For Each at As CCAccountType In AccountTypes
                If at.AccountID = acct.AccountID Then
                    Dim PeriodAmount As CCPeriodAmounts = acct.GetPeriodAmount(PeriodIndex)
                    If Not PeriodAmount Is Nothing Then
                        sum += PeriodAmount.Total
                    End If
                    bFound = True
                End If
            Next
        Next

        If bFound Then
            Dim Total As New CCTotal
            Total.ID = cc.CostCenterID
            Total.Total = sum
            Return Total
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Uses the same matching, but sums YTDTotal instead of Total.
    ''' </summary>
    Public Function GetYTDCostCenterTotal(ByVal cc As CostCenter) As CCTotal

        Dim sum As Decimal

        Dim bFound As Boolean = False
        For Each acct As CCAccount In cc.ChildAccounts

            For Each at As CCAccountType In AccountTypes
                If at.AccountID = acct.AccountID Then
                    sum += acct.YTDTotal
                    bFound = True
                End If
            Next
        Next

        If bFound Then
            Dim Total As New CCTotal
            Total.ID = cc.CostCenterID
            Total.Total = sum
            Return Total
        End If

        Return Nothing

    End Function

#End Region

End Class
