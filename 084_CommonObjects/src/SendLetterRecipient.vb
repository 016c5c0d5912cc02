' Holds one letter recipient's identity, unit and mailing addresses, email list and per-template
' delivery preferences, usually filled from a DataRow. The DataRow constructor copies columns into
' backing fields, reading optional columns only when the table has them. It then assigns
' MailingMatrix through its property, so the setter parses the pipe-separated string into items
' and sets UsesEmail. Last, it calls LoadEmails to normalize the semicolon list into Emails and a
' rebuilt EmailString. GetDeliveryMethod later reads the parsed items for one template, and
' setting EmailString afterwards does not refresh Emails.
Imports AlmeVo
Imports CommonClasses

Public Class SendLetterRecipient
    ''' <summary>
    ''' Parsed matrix items, rebuilt on every MailingMatrix assignment; MailingMatrixList hands out
    ''' this same list object.
    ''' </summary>
    Private _arMailMatrix As List(Of MailingMatrixItem) = New List(Of MailingMatrixItem)
    ''' <summary>
    ''' True when any parsed item has Email set; only the MailingMatrix setter recomputes it.
    ''' </summary>
    Private _UsesEmail As Boolean = False

#Region " Properties "
    Public Property CurrentBalance() As Decimal = 0
    Public Property RefID() As Integer = 0
    Public Property RefType() As Enums.ObjectTypes
    Public Property IsOwner() As Boolean = False
    Public Property IsOccupant() As Boolean = False
    Public Property IsRenter() As Boolean = False
    Private _ThirdParty As Boolean = False
    Public Property IsThirdParty() As Boolean
        Get
            Return _ThirdParty
        End Get
        Set(ByVal value As Boolean)
            _ThirdParty = value
        End Set
    End Property
    Public Property DisplayName() As String = ""
    Public Property InCareOf() As String = ""
    Public Property FirstName() As String = ""
    Public Property LastName() As String = ""
    Public Property UnitAddress() As Address
    Public Property MailingAddress() As Address
    Public Property LotNumber() As String = ""
    Private _EmailString As String = "" 'for old using
    Public Property EmailString() As String
        Get
            ' A value that is only a separator, or "null;" in any case after trimming, is blanked
            ' in the field itself, so the cleanup persists.
            If (_EmailString.Trim = ";" Or _EmailString.ToLower.Trim = "null;") Then _EmailString = ""
            Return _EmailString
        End Get
        Set(ByVal value As String)
            _EmailString = value
        End Set
    End Property
    ''' <summary>
    ''' Stays Nothing unless the DataRow constructor ran, because only LoadEmails creates the list.
    ''' </summary>
    Public Property Emails() As List(Of String) 'for new using
    Public Property ClientID() As Integer = 0
    Public Property ClientName() As String = ""
    Private _MailingMatrix As String = ""
    Public Property MailingMatrix() As String
        Get
            Return _MailingMatrix
        End Get
        Set(ByVal value As String)
            _MailingMatrix = value
            ' Rip apart the list into a list of MailingMatrixItem(s)
            Dim sa As String() = _MailingMatrix.Split("|")
            _arMailMatrix.Clear()
            _UsesEmail = False
            For i As Integer = 0 To sa.Length - 1
                Dim mmi As New MailingMatrixItem(sa(i))
                _arMailMatrix.Add(mmi)
                ' Once any item has Email set, the flag stays true for the rest of this
                ' assignment.
                If mmi.Email = True Then _UsesEmail = True
            Next
        End Set
    End Property
    Private _AccountNumber As String
    Public Property AccountNumber() As String
        Get
            Return _AccountNumber
        End Get
        Set(ByVal value As String)
            _AccountNumber = value
        End Set
    End Property
#End Region
    Public ReadOnly Property UsesEmail() As Boolean
        Get
            Return _UsesEmail
        End Get
    End Property
    Public ReadOnly Property MailingMatrixList() As List(Of MailingMatrixItem)
        Get
            Return _arMailMatrix
        End Get
    End Property
    ''' <summary>
    ''' Gives the display name followed by the current email string in angle brackets.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return DisplayName & " <" & EmailString & ">"
    End Function

    ''' <summary>
    ''' Leaves both addresses and Emails as Nothing.
    ''' </summary>
    Public Sub New()
        AccountNumber = ""
    End Sub

    Public Sub New(ByVal dr As DataRow)
        AccountNumber = ""

        ' Required columns are read by name without a check, so a table missing one throws
        ' ArgumentException.
        _RefID = iNull(dr.Item("RefID"))
        _RefType = iNull(dr.Item("RefType"))
        _IsOwner = bNull(dr.Item("IsOwner"))
        _IsOccupant = bNull(dr.Item("IsOccupant"))
        _IsRenter = bNull(dr.Item("IsRenter"))

        _DisplayName = sNull(dr.Item("DisplayName"))
        _InCareOf = sNull(dr.Item("InCareOf"))
        _FirstName = sNull(dr.Item("FirstName"))
        _LastName = sNull(dr.Item("LastName"))
        _UnitAddress = New Address
        _UnitAddress.Address1 = sNull(dr.Item("UnitAddress1"))
        _UnitAddress.Address2 = sNull(dr.Item("UnitAddress2"))
        _UnitAddress.City = sNull(dr.Item("UnitCity"))
        _UnitAddress.State = sNull(dr.Item("UnitState"))
        _UnitAddress.Zip = sNull(dr.Item("UnitZipCode"))
        _UnitAddress.UnitNumber = sNull(dr.Item("UnitUnitNumber"))
        _UnitAddress.Country = sNull(dr.Item("UnitCountry"))
        _MailingAddress = New Address
        _MailingAddress.Address1 = sNull(dr.Item("MailingAddress1"))
        _MailingAddress.Address2 = sNull(dr.Item("MailingAddress2"))
        _MailingAddress.City = sNull(dr.Item("MailingCity"))
        _MailingAddress.State = sNull(dr.Item("MailingState"))
        _MailingAddress.Zip = sNull(dr.Item("MailingZipCode"))
        _MailingAddress.UnitNumber = sNull(dr.Item("MailingUnitNumber"))
        _MailingAddress.Country = sNull(dr.Item("MailingCountry"))
        _LotNumber = sNull(dr.Item("LotNumber"))
        ' Optional columns are read only when present; otherwise the property keeps its default.
        If dr.Table.Columns.Contains("ClientID") Then
            _ClientID = iNull(dr.Item("ClientID"))
        End If
        _ClientName = sNull(dr.Item("ClientName"))
        _EmailString = sNull(dr.Item("Emails"))
        ' Assigned through the property rather than the field so the setter parses the matrix.
        Me.MailingMatrix = sNull(dr.Item("MailingMatrix"))


        If dr.Table.Columns.Contains("CurrentBalance") Then
            _CurrentBalance = decNull(dr.Item("CurrentBalance"))
        End If
        If dr.Table.Columns.Contains("Is3rdParty") Then _ThirdParty = bNull(dr.Item("Is3rdParty"))

        If dr.Table.Columns.Contains("AccountNumber") Then _AccountNumber = sNull(dr.Item("AccountNumber"))

        ' Must run after the email column has been read into the field.
        LoadEmails()
    End Sub
    Private Sub LoadEmails()
        'Load list with emails
        _Emails = New List(Of String)
        Dim sa As String() = _EmailString.Split(";")
        Dim newEmailStr = New Text.StringBuilder
        For i As Integer = 0 To sa.Length - 1
            Dim se As String = sa(i).Trim
            If se <> "" AndAlso se.ToLower <> "null" AndAlso _Emails.Contains(se.ToLower) = False Then
                Emails.Add(se.ToLower)
                ' The first kept entry gets no separator; each later one is prefixed with "; ".
                If String.IsNullOrWhiteSpace(newEmailStr.ToString) Then
                    newEmailStr.Append(se.ToLower)
                Else
                    newEmailStr.Append("; " & se.ToLower)
                End If
            End If
        Next
        _EmailString = newEmailStr.ToString
    End Sub
    ''' <summary>
    ''' The first item whose TemplateID matches decides. An item with neither flag set gives None,
    ''' and a template with no item, or an empty matrix, falls back to Mail.
    ''' </summary>
    Public Function GetDeliveryMethod(ByVal TemplateID As Integer) As Enums.DeliveryMethods
        For Each mmi In _arMailMatrix
            If mmi.TemplateID = TemplateID Then
                If mmi.Mail = True And mmi.Email = True Then
                    Return Enums.DeliveryMethods.Both
                ElseIf mmi.Mail = True Then
                    Return Enums.DeliveryMethods.Mail
                ElseIf mmi.Email = True Then
                    Return Enums.DeliveryMethods.Email
                Else
                    Return Enums.DeliveryMethods.None
                End If
            End If
        Next
        Return Enums.DeliveryMethods.Mail
    End Function
End Class
