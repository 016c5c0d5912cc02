''' <summary>
''' Describes an account as listed under a category, with an ID, name, number, child list and a
''' display flag, and defines its sort order through IComparable. CompareTo orders by account number
''' length first, so "999" sorts before "1000". Numbers of equal length are compared digit by digit,
''' so "1203" comes before "1210" at the third digit. At the first position where either character
''' is not numeric, the whole strings are compared with String.Compare instead. Any exception, such
''' as obj not being this type, makes the two compare as equal. ToString shows "number - name" only
''' when the constructor flag is set.
''' </summary>
Public Class PELRAVELAccountType
    Implements IComparable

    Private mAccountID As Integer = 0
    Private mAccountName As String = ""
    Private mAccountNumber As String = ""
    Private mChildren As ArrayList

    Private mShowAccountNumber As Boolean = False
    Public Sub New(ByVal bShowAccountNumber As Boolean)
        mShowAccountNumber = bShowAccountNumber
    End Sub
    Public Property AccountID As Integer
        Get
            Return mAccountID
        End Get
        Set(value As Integer)
            mAccountID = value
        End Set
    End Property


    Public Property AccountName1 As String
        Get
            Return mAccountName
        End Get
        Set(value As String)
            mAccountName = value
        End Set
    End Property


    Public Property AccountNumber1 As String
        Get
            Return mAccountNumber
        End Get
        Set(value As String)
            mAccountNumber = value
        End Set
    End Property
    Public Property ChildAccounts() As ArrayList
        Get
            If mChildren Is Nothing Then mChildren = New ArrayList
            Return mChildren
        End Get
        Set(value As ArrayList)
            mChildren = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        If mShowAccountNumber Then
            Return mAccountNumber & " - " & mAccountName
        Else
            Return mAccountName
        End If
    End Function

    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        Try
            Dim compacc As PELRAVELAccountType = CType(obj, PELRAVELAccountType)
            Dim i As Integer
            Dim s1 As String = AccountNumber1
            Dim s2 As String = compacc.AccountNumber1

            If s1.Length > s2.Length Then
                Return 1
            ElseIf s1.Length < s2.Length Then
                Return -1
            Else
                For i = 0 To s1.Length - 1
                    Dim s1l As String = CStr(s1(i))
                    Dim s2l As String = CStr(s2(i))

                    If IsNumeric(s1l) And IsNumeric(s2l) Then
                        Dim s1i As Integer = CInt(s1l)
                        Dim s2i As Integer = CInt(s2l)
                        If s1i > s2i Then
                            Return 1
                        ElseIf s1i < s2i Then
                            Return -1
                        End If
                    Else
                        Return String.Compare(s1, s2)
                    End If
                Next

            End If


        Catch
            ' Any exception, such as obj not being an PELRAVELAccountType or a number being Nothing,
            ' makes the two compare as equal.
            Return 0
        End Try
        Return 0
    End Function

End Class
