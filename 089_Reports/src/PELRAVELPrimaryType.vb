' Builds one named report section. GetCategory files each data row into a category and adds an
' account type to that category. Total, YTDTotal and HasItems work from CostCenters instead.
' Categories are matched without regard to case or surrounding spaces. A category gains an account
' type for each AccountID it has not seen before.
Imports AlmeVo.xNullFunctions
Public Class PELRAVELPrimaryType

    Private mName As String = ""
    Private mCategories As ArrayList
    Private mTotal As New Decimal(0)
    Private mCostCenters As ArrayList

    Public Sub New(ByVal sname As String)
        mName = sname
    End Sub

    Public Function GetCategory(ByVal dr As DataRow) As PELRAVELCategory
        Dim cat As PELRAVELCategory = Nothing
        ' When the name reads as empty, the row itself is changed to "Other". Such rows all share
        ' one category, and later readers of the row also see "Other".
        If sNull(dr("CategoryName")) = "" Then
            dr("CategoryName") = "Other"
        End If
        For Each c As PELRAVELCategory In Categories
            ' The match ignores case and surrounding spaces, so " Sales " finds a category named
            ' "sales"; the first match wins.
            If c.CategoryName.Trim.ToLower = sNull(dr("CategoryName")).Trim.ToLower Then
                cat = c
                Exit For
            End If
        Next

        ' A new category keeps the row's spelling and is appended, so Categories stays in the
        ' order names are first seen.
        If cat Is Nothing Then
            Dim c As New PELRAVELCategory(sNull(dr("CategoryName")))
            Categories.Add(c)
            cat = c
        End If
        Dim bFound As Boolean = False
        ' Account types are told apart by AccountID alone. The name and number on later rows with
        ' the same ID are ignored.
        For Each act As PELRAVELAccountType In cat.AccountTypes
            If act.AccountID = iNull(dr("AccountID")) Then
                bFound = True
                Exit For
            End If
        Next

        If Not bFound Then
            ' True makes this account type display as "number - name".
            Dim act As New PELRAVELAccountType(True)
            act.AccountID = iNull(dr("AccountID"))
            act.AccountName1 = sNull(dr("AccountName"))
            act.AccountNumber1 = sNull(dr("AccountNumber"))
            cat.AccountTypes.Add(act)
        End If

        Return cat
    End Function

    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(value As String)
            mName = value
        End Set
    End Property


    Public Property Categories() As ArrayList
        Get
            If mCategories Is Nothing Then mCategories = New ArrayList
            Return mCategories
        End Get
        Set(value As ArrayList)
            mCategories = value
        End Set
    End Property

    ''' <summary>
    ''' Recomputed on each read by summing the cost centers' CostCenterTotal. Categories play no
    ''' part in this figure.
    ''' </summary>
    Public ReadOnly Property Total() As Decimal
        Get
            Dim tot As New Decimal(0)
            For Each cc As PELRAVELObject In CostCenters
                tot += cc.CostCenterTotal()
            Next
            Return tot
        End Get
    End Property


    Public ReadOnly Property YTDTotal() As Decimal
        Get
            Dim tot As New Decimal(0)
            For Each cc As PELRAVELObject In CostCenters
                tot += cc.YTDCostCenterTotal()
            Next
            Return tot
        End Get
    End Property

    ''' <summary>
    ''' True once any cost center has at least one account. It is false when there are no cost
    ''' centers or all of them are empty.
    ''' </summary>
    Public ReadOnly Property HasItems As Boolean
        Get
            Dim b As Boolean = False
            For Each cc As PELRAVELObject In CostCenters
                For Each sa As Object In cc.ChildAccounts
                    b = True
                    Exit For
                Next
                If b Then Exit For
            Next
            Return b
        End Get
    End Property

    Public Property CostCenters() As ArrayList
        Get
            If mCostCenters Is Nothing Then mCostCenters = New ArrayList
            Return mCostCenters
        End Get
        Set(value As ArrayList)
            mCostCenters = value
        End Set
    End Property
End Class
