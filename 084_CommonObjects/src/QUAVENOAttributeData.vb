' Parses one pipe-separated attribute string of key=value pairs into typed fields and keeps the
' unparsed input in Data. The constructor drops any text up to the first "~", matches keys
' case-insensitively and folds several key spellings into CheckNumber. It then removes a leading
' association ID from the account number when 9 or 10 characters would remain. Fields not named in
' the string keep their initial values.
Imports System.Linq
Imports AlmeVo.xNullFunctions

Public Class QUAVENOAttributeData

    Private mCompanyID As String = ""
    Private mAssociationID As String = ""
    Private mAccountNumber As String = ""
    Private mName As String = ""
    Private mAmount As Decimal = 0
    Private mCheckDigit As Integer = 0
    Private mExactMatch As Boolean = False
    Private mCheckNumber As String = ""
    Private mLockboxCheckID As Integer = 0
    Private mTransactionID As Integer = 0
    Private mData As String = ""

    Public Property CompanyID As String
        Set(value As String)
            mCompanyID = value
        End Set
        Get
            Return mCompanyID
        End Get
    End Property

    Public Property AssociationID As String
        Set(value As String)
            mAssociationID = value
        End Set
        Get
            Return mAssociationID
        End Get
    End Property

    Public Property AccountNumber As String
        Set(value As String)
            mAccountNumber = value
        End Set
        Get
            Return mAccountNumber
        End Get
    End Property

    Public Property Name As String
        Set(value As String)
            mName = value
        End Set
        Get
            Return mName
        End Get
    End Property

    Public Property Amount As Decimal
        Set(value As Decimal)
            mAmount = value
        End Set
        Get
            Return mAmount
        End Get
    End Property
    Public Property CheckDigit As Integer
        Set(value As Integer)
            mCheckDigit = value
        End Set
        Get
            Return mCheckDigit
        End Get
    End Property

    Public Property ExactMatch As Boolean
        Set(value As Boolean)
            mExactMatch = value
        End Set
        Get
            Return mExactMatch
        End Get
    End Property

    Public Property CheckNumber As String
        Set(value As String)
            mCheckNumber = value
        End Set
        Get
            Return mCheckNumber
        End Get
    End Property

    Public Property LockboxCheckID As Integer
        Set(value As Integer)
            mLockboxCheckID = value
        End Set
        Get
            Return mLockboxCheckID
        End Get
    End Property

    Public Property TransactionID As Integer
        Set(value As Integer)
            mTransactionID = value
        End Set
        Get
            Return mTransactionID
        End Get
    End Property

    Public Property Data As String
        Set(value As String)
            mData = value
        End Set
        Get
            Return mData
        End Get
    End Property

    Public Sub New(ByVal attribdata As String)

        mData = attribdata

        ' Nothing also takes this exit, because VB compares Nothing as equal to "".
        If attribdata = "" Then Exit Sub

        'special parsing for s3 flows
        If attribdata.Contains("~") Then
            ' Example: "abc~Name=X|Amount=5" is parsed as "Name=X|Amount=5". Only the first "~"
            ' counts, and Data still holds the full input.
            attribdata = attribdata.Substring(attribdata.IndexOf("~") + 1)
        End If

        'Instructions|Company ID=...|Association ID=...|Account Number=...|Name=...|Amount=...|Check #=|CheckNumber=|TransactionNumber=...|Ref Number=...|RefNumber=...|TransactionID=...|AccountID=...|LockboxCheckID=

        Dim attribs() As String = attribdata.Split(CChar("|"))
        For Each attrib In attribs
            Dim keyval() As String = attrib.Split(CChar("="))
            ' A piece without "=", such as a leading instructions part, is skipped, and so is a
            ' piece with "=" inside its value, because it splits into more than two parts. "Name="
            ' still gives two parts, with an empty value.
            If keyval.Length = 2 Then
                ' Keys are lowercased but not trimmed, so "Company ID" matches while " Company ID"
                ' with a leading space does not.
                Select Case keyval(0).ToLower
                    Case "company id"
                        mCompanyID = keyval(1)
                    Case "association id"
                        mAssociationID = keyval(1)
                    Case "account number"
                        mAccountNumber = keyval(1)
                    Case "name"
                        mName = keyval(1)
                    Case "amount"
                        ' CDec, CInt and CBool throw on text they cannot convert, including an
                        ' empty value, and that ends construction; only lockboxcheckid tolerates
                        ' an empty value.
                        mAmount = CDec(keyval(1))
                    Case "check digit"
                        mCheckDigit = CInt(keyval(1))
                    Case "exactmatch"
                        mExactMatch = CBool(keyval(1))
                    ' If several of these keys appear, the last one in the string wins.
                    Case "check number", "checknumber", "transactionnumber", "ref number", "refnumber"
                        mCheckNumber = keyval(1)
                    Case "lockboxcheckid"
                        If keyval(1) <> "" Then mLockboxCheckID = CInt(keyval(1))
                    Case "transactionid"
                        mTransactionID = CInt(keyval(1))
                End Select
            End If
        Next

        'roughly strip association id from front of account number
        '(should both start with assoc id and be a length of assoc+10)
        If (mAccountNumber.StartsWith(mAssociationID) Or mAccountNumber.StartsWith(iNull(mAssociationID, 0).ToString)) And
            ((mAccountNumber.Length - mAssociationID.Length = 9 Or
                mAccountNumber.Length - mAssociationID.Length = 10) Or
                    (mAccountNumber.Length - iNull(mAssociationID, 0).ToString.Length = 9 Or
                     mAccountNumber.Length - iNull(mAssociationID, 0).ToString.Length = 10)) Then
            ' Example: association "123" and account "1234567890123" (13 characters) differ in
            ' length by 10, so the account becomes "4567890123". When only the iNull form of the
            ' association ID matches as a prefix, the length of that form's text is what gets
            ' removed.
            If mAccountNumber.StartsWith(mAssociationID) Then
                mAccountNumber = mAccountNumber.Substring(mAssociationID.Length)
            Else
                mAccountNumber = mAccountNumber.Substring(iNull(mAssociationID, 0).ToString.Length)
            End If
        End If

    End Sub
End Class
