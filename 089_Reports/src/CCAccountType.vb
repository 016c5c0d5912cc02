''' <summary>
''' Describes an account that belongs to a category, with its AccountID, a display label and an
''' ordering by account number. CCPrimaryType.GetCategory creates these from data rows. CCCategory
''' matches their AccountID against a cost center's CCAccount objects to decide which amounts count
''' toward the category. CompareTo lets an ArrayList of these be sorted by account number.
''' </summary>
Public Class CCAccountType
    Implements IComparable

#Region "Variables"
    Private mAccountID As Integer = 0
    Private mAccountName As String = ""
    Private mAccountNumber As String = ""
    Private mChildren As System.Collections.ArrayList
    Private mShowAccountNumber As Boolean = False
    Private mCategoryID As Integer = 0
#End Region

#Region "Constructor"
    Public Sub New(ByVal bShowAccountNumber As Boolean)
        mShowAccountNumber = bShowAccountNumber
    End Sub
#End Region

#Region "Properties"
    Public Property AccountID() As Integer
        Get
            Return mAccountID
        End Get
        Set(ByVal Value As Integer)
            mAccountID = Value
        End Set
    End Property

    Public Property AccountName() As String
        Get
            Return mAccountName
        End Get
        Set(ByVal Value As String)
            mAccountName = Value
        End Set
    End Property

    Public Property AccountNumber() As String
        Get
            Return mAccountNumber
        End Get
        Set(ByVal Value As String)
            mAccountNumber = Value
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

    Public Property ChildAccounts() As System.Collections.ArrayList
        Get
            If mChildren Is Nothing Then
                mChildren = New System.Collections.ArrayList
            End If
            Return mChildren
        End Get
        Set(ByVal Value As System.Collections.ArrayList)
            mChildren = Value
        End Set
    End Property
#End Region

#Region "Methods"
    Public Overloads Overrides Function ToString() As String
        If mShowAccountNumber Then
            Return mAccountNumber + " - " + mAccountName
        Else
            Return mAccountName
        End If
    End Function

    ''' <summary>
    ''' Orders by account number. A shorter number sorts first, and equal-length numbers are
    ''' compared one digit at a time, so "105" comes before "120" at the second digit. At the first
    ''' position where either character is not a digit, the two whole strings go to String.Compare
    ''' instead. Identical numbers, an argument that is not a CCAccountType, or any other exception
    ''' give 0.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        Try

            Dim compare As CCAccountType
            compare = CType(obj, CCAccountType)

            Dim s As String = Me.AccountNumber
            Dim c As String = compare.AccountNumber

            ' Length is tested first, so "99" sorts before "100" even though plain string order
            ' would put it after.
            If s.Length > c.Length Then Return 1
            If s.Length < c.Length Then Return -1

            Dim x As Integer
            For x = 0 To s.Length - 1

                Dim s1 As String = s.Chars(x)
                Dim c1 As String = c.Chars(x)

                If IsNumeric(s1) And IsNumeric(c1) Then
                    Dim s2 As Integer = CInt(s1)
                    Dim c2 As Integer = CInt(c1)

                    If s2 > c2 Then Return 1
                    If s2 < c2 Then Return -1

                Else
                    Return String.Compare(s, c)
                End If
            Next
        Catch
        End Try

        Return 0

    End Function
#End Region

End Class
