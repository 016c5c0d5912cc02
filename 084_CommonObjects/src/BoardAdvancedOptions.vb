' Holds one client's board options, a threshold plus either all accounts or an explicit list of
' selected account IDs, and persists them to the BoardAdvancedOptions table. The list is stored in
' one column as a pipe-separated string. LoadSelectedAccounts splits that string and
' GetSelectedAccountsString joins it back. Save chooses INSERT or UPDATE from whether ID is
' positive.
Imports AlmeVo.xNullFunctions
Imports SharedObjects.Globals
Public Class BoardAdvancedOptions
    Private mID As Integer
    Private mClientID As Integer
    Private mThreshold As Decimal = 0
    Private mAllAccounts As Boolean = True
    Private mSelectedAccounts As ArrayList

    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal Value As Integer)
            mID = Value
        End Set
    End Property

    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal Value As Integer)
            mClientID = Value
        End Set
    End Property

    Public Property Threshold() As Decimal
        Get
            Return mThreshold
        End Get
        Set(ByVal Value As Decimal)
            mThreshold = Value
        End Set
    End Property

    Public Property AllAccounts() As Boolean
        Get
            Return mAllAccounts
        End Get
        Set(ByVal Value As Boolean)
            mAllAccounts = Value
        End Set
    End Property
    Public Property SelectedAccounts() As ArrayList
        Get
            Return mSelectedAccounts
        End Get
        Set(ByVal Value As ArrayList)
            mSelectedAccounts = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts with an empty list, so a new object saves "" for SelectedAccounts.
    ''' </summary>
    Sub New()
        mSelectedAccounts = New ArrayList
    End Sub

    ''' <summary>
    ''' The selected list is loaded only when AllAccounts is False, so for all-accounts rows
    ''' SelectedAccounts stays Nothing.
    ''' </summary>
    Sub New(dr As DataRow)
        mID = iNull(dr("ID"))
        mClientID = iNull(dr("ClientID"))
        mThreshold = decNull(dr("Threshold"))
        mAllAccounts = bNull(dr("AllAccounts"))

        If mAllAccounts = False Then
            LoadSelectedAccounts(sNull(dr("SelectedAccounts")))
        End If
    End Sub

    ''' <summary>
    ''' Always replaces the list; the early exit for "" is needed because Split on "" yields one
    ''' empty element, which would otherwise add a bogus entry. For example, "12|7" loads as 12 and
    ''' 7.
    ''' </summary>
    Sub LoadSelectedAccounts(strAccounts As String)
        Dim arAccounts = strAccounts.Split("|"c)
        mSelectedAccounts = New ArrayList
        If strAccounts = "" Then Exit Sub
        For i = 0 To arAccounts.Length - 1
            mSelectedAccounts.Add(iNull(arAccounts(i)))
        Next
    End Sub

    ''' <summary>
    ''' An ID of zero or less means the row has not been stored yet, so Save inserts it; otherwise
    ''' it updates the existing row. The UPDATE never changes ClientID, but it does stamp
    ''' LastModified and ModifiedBy from the current user.
    ''' </summary>
    Function Save(ByRef eMsg As String) As Boolean
        Dim sSql As String = ""

        If mID <= 0 Then
            sSql = "INSERT INTO BoardAdvancedOptions (ClientID, Threshold, AllAccounts, SelectedAccounts) " _
                & "VALUES (" & iNull(mClientID, 1) & ", " _
                & decNull(mThreshold, 1) & ", " _
                & bNull(mAllAccounts, 1) & ", " _
                & sNull(GetSelectedAccountsString, 1) & ")"
            Return DT.InsertUnique(sSql, eMsg, mID)
        Else
            sSql = "UPDATE BoardAdvancedOptions SET " _
                 & "Threshold = " & decNull(mThreshold, 1) & ", " _
                 & "AllAccounts = " & bNull(mAllAccounts, 1) & ", " _
                 & "SelectedAccounts = " & sNull(GetSelectedAccountsString, 1) & ", " _
                 & "LastModified = GETDATE(), " _
                 & "ModifiedBy = " & iNull(gUsr.RefID, 1) & " " _
                 & "WHERE ID = " & iNull(mID, 1)
            Return DT.Update(sSql, eMsg)
        End If

    End Function

    ''' <summary>
    ''' Inverse of LoadSelectedAccounts: joins the entries with "|" and no trailing separator, so 12
    ''' and 7 give "12|7". A Nothing or empty list gives "".
    ''' </summary>
    Private Function GetSelectedAccountsString() As String
        Dim strAccounts As String = ""

        If SelectedAccounts Is Nothing Then Return strAccounts

        For i = 0 To SelectedAccounts.Count - 1
            If strAccounts = "" Then
                strAccounts = sNull(SelectedAccounts(i))
            Else
                strAccounts = strAccounts & "|" & sNull(SelectedAccounts(i))
            End If
        Next

        Return strAccounts

    End Function
End Class
