''' <summary>
''' Builds and totals one top-level grouping of a report. Data rows passed to GetCategory grow a
''' list of CCCategory objects, each with its own CCAccountType list. CostCenters holds the cost
''' centers whose accounts supply the amounts. Categories and CostCenters are separate lists, and
''' Total, YTDTotal and HasItems read only CostCenters. Both lists are created the first time they
''' are read.
''' </summary>
Public Class CCPrimaryType

    Private mName As String = ""
    Private mCategories As System.Collections.ArrayList
    Private mTotal As Decimal = 0
    Private mCostCenters As System.Collections.ArrayList

    Public Sub New(ByVal sname As String)
        mName = sname
    End Sub

    ''' <summary>
    ''' Finds or creates the category named in the row, makes sure the row's account is listed in
    ''' it, and returns that category. The row itself is changed: a CategoryName that sNull turns
    ''' into an empty string becomes "Other" first, so all such rows land in one category. Names
    ''' match after trimming and lowercasing, so " Assets" and "assets" are the same category.
    ''' </summary>
    Public Function GetCategory(ByVal dr As DataRow) As CCCategory

        Dim category As CCCategory
        Dim cat As CCCategory = Nothing

        If AlmeVo.xNullFunctions.sNull(dr("CategoryName"), 0, True) = "" Then
            dr("CategoryName") = "Other"
        End If

        For Each category In Categories
            If category.CategoryName.Trim.ToLower = AlmeVo.xNullFunctions.sNull(dr("CategoryName"), 0, True).Trim.ToLower Then
                cat = category
                Exit For
            End If
        Next

        'Can't find it... add it
        If cat Is Nothing Then
            ' A new category keeps the name as written in this first row and takes this row's
            ' AcctCategoryID. Later rows with the same name do not change either value.
            Dim ncat As New CCCategory(AlmeVo.xNullFunctions.sNull(dr("CategoryName"), 0, True))
            ncat.CategoryID = AlmeVo.xNullFunctions.iNull(dr("AcctCategoryID"), 0, True)
            Categories.Add(ncat)
            cat = ncat
        End If

        Dim accttype As CCAccountType
        'make sure the account is in the type array
        Dim found As Boolean = False
        ' Each AccountID appears once per category. A repeated row adds nothing, and the first
        ' row's name and number stay.
        For Each accttype In cat.AccountTypes
            If accttype.AccountID = AlmeVo.xNullFunctions.iNull(dr("AccountID"), 0, True) Then
                found = True
                Exit For
            End If
        Next

        If Not found Then
            ' Built with True, so this account type's ToString shows "number - name".
            Dim acctType2 As New CCAccountType(True)
            acctType2.AccountID = AlmeVo.xNullFunctions.iNull(dr("AccountID"), 0, True)
            acctType2.AccountName = AlmeVo.xNullFunctions.sNull(dr("AccountName"), 0, True)
            acctType2.AccountNumber = AlmeVo.xNullFunctions.sNull(dr("AccountNumber"), 0, True)
            acctType2.CategoryID = AlmeVo.xNullFunctions.iNull(dr("AcctCategoryID"), 0, True)
            cat.AccountTypes.Add(acctType2)

        End If

        'Else we have the cat, so leave

        Return cat

    End Function

    '******************************************************************************************
    ' Name: PrimaryType
    ' Summary: The name of the PrimaryType (asset, liability, income, etc)
    ' Created: 01.27.05    Updated:     
    '******************************************************************************************
    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal Value As String)
            mName = Value
        End Set
    End Property


    '******************************************************************************************
    ' Name: PrimaryType
    ' Summary: An arraylist containing the children
    ' Created: 01.27.05    Updated:     
    '******************************************************************************************
    Public Property Categories() As System.Collections.ArrayList
        Get
            If mCategories Is Nothing Then
                mCategories = New System.Collections.ArrayList
            End If
            Return mCategories
        End Get
        Set(ByVal Value As System.Collections.ArrayList)
            mCategories = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads CostCenters, so a type with no cost centers yet totals zero.
    ''' </summary>
    Public ReadOnly Property Total() As Decimal
        Get
            Dim dec As Decimal = 0
            Dim cc As CostCenter

            For Each cc In CostCenters
                dec += cc.CostCenterTotal
            Next

            Return dec
        End Get
    End Property

    ''' <summary>
    ''' Sums each cost center's YTDCostCenterTotal; an empty CostCenters list gives 0.
    ''' </summary>
    Public ReadOnly Property YTDTotal() As Decimal
        Get
            Dim dec As Decimal = 0
            Dim cc As CostCenter

            For Each cc In CostCenters
                dec += cc.YTDCostCenterTotal
            Next

            Return dec
        End Get

    End Property

    ''' <summary>
    ''' True as soon as any cost center has one child account, even if its amounts are zero. Uses
    ''' the same list as Total.
    ''' </summary>
    Public ReadOnly Property HasItems() As Boolean
        Get
            Dim cc As CostCenter
            Dim bHas As Boolean = False
            For Each cc In CostCenters
                Dim o As Object
                ' The inner loop only checks whether ChildAccounts has any element, and it stops
                ' at the first one.
                For Each o In cc.ChildAccounts
                    bHas = True
                    Exit For
                Next
                If bHas Then Exit For
            Next

            Return bHas

        End Get
    End Property


    Public Property CostCenters() As System.Collections.ArrayList
        Get
            If mCostCenters Is Nothing Then
                mCostCenters = New System.Collections.ArrayList
            End If

            Return mCostCenters
        End Get
        Set(ByVal Value As System.Collections.ArrayList)
            mCostCenters = Value
        End Set
    End Property

End Class
