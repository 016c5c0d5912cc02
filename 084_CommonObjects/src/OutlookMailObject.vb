' Collects the distinct email addresses and the subject of one message, taken either from a saved
' .eml file or from a live Outlook MailItem, and tags the result with an index the caller
' supplies. The file constructor keeps the raw bytes in a MemoryStream, unfolds the header block,
' pulls addresses from From, To and Cc lines with a pattern and reads Subject. The MailItem
' constructor keeps the item, asks each recipient for its SMTP address and then adds the sender.
' Both constructors add each address once and report any failure in a message box, keeping
' whatever they gathered so far.
Imports System.IO
Imports System.Text.RegularExpressions
Imports AlmeVo

Public Class OutlookMailObject
    ''' <summary>
    ''' MAPI property tag passed to each recipient's PropertyAccessor so that the SMTP form of the
    ''' address comes back.
    ''' </summary>
    Private Const PR_SMTP_ADDRESS As String = "http://schemas.microsoft.com/mapi/proptag/0x39FE001E"

    ''' <summary>
    ''' One address entry; the constructors below fill only Email, and the other properties keep
    ''' their defaults.
    ''' </summary>
    Public Class EmailAddress
        Private mEmail As String
        Public Property Email As String
            Get
                Return mEmail
            End Get
            Set(value As String)
                mEmail = value
            End Set
        End Property

        Private mDisplayName As String
        Public Property DisplayName As String
            Get
                Return mDisplayName
            End Get
            Set(value As String)
                mDisplayName = value
            End Set
        End Property

        Private mRecordType As Enums.ObjectTypes
        Public Property RecordType As Enums.ObjectTypes
            Get
                Return mRecordType
            End Get
            Set(value As Enums.ObjectTypes)
                mRecordType = value
            End Set
        End Property

        Private mSuccess As Boolean
        Public Property Success As Boolean
            Get
                Return mSuccess
            End Get
            Set(value As Boolean)
                mSuccess = value
            End Set
        End Property

        ''' <summary>
        ''' Groups record types into labels: Client and User read as Contact, VendorContact reads as
        ''' Vendor, and any other type gives an empty string.
        ''' </summary>
        Public ReadOnly Property RecordTypeString As String
            Get
                Select Case mRecordType
                    Case Enums.ObjectTypes.Contact, Enums.ObjectTypes.Client, Enums.ObjectTypes.User
                        Return "Contact"
                    Case Enums.ObjectTypes.ClientContact
                        Return "Client Contact"
                    Case Enums.ObjectTypes.Vendor, Enums.ObjectTypes.VendorContact
                        Return "Vendor"
                    Case Else
                        Return ""
                End Select
            End Get
        End Property
    End Class

    Private mIndex As Integer
    Public Property Index As Integer
        Get
            Return mIndex
        End Get
        Set(value As Integer)
            mIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Created along with the object so both constructors can add to it without a null check;
    ''' entries keep insertion order, so in the MailItem constructor the sender comes after the
    ''' recipients.
    ''' </summary>
    Private mAddresses As List(Of EmailAddress) = New List(Of EmailAddress)
    Public Property Addresses As List(Of EmailAddress)
        Get
            Return mAddresses
        End Get
        Set(value As List(Of EmailAddress))
            mAddresses = value
        End Set
    End Property

    Private mFilename As String
    Public Property Filename As String
        Get
            Return mFilename
        End Get
        Set(value As String)
            mFilename = value
        End Set
    End Property

    ''' <summary>
    ''' Holds a full in-memory copy of the .eml file; the MailItem constructor never sets it, so it
    ''' is Nothing there.
    ''' </summary>
    Private mFileStream As MemoryStream
    Public Property FileStream As MemoryStream
        Get
            Return mFileStream
        End Get
        Set(value As MemoryStream)
            mFileStream = value
        End Set
    End Property

    Private mMailItem As Microsoft.Office.Interop.Outlook.MailItem
    Public Property MailItem As Microsoft.Office.Interop.Outlook.MailItem
        Get
            Return mMailItem
        End Get
        Set(value As Microsoft.Office.Interop.Outlook.MailItem)
            mMailItem = value
        End Set
    End Property

    Private mSubject As String = ""
    ''' <summary>
    ''' Prefers the live item's subject; mSubject is filled only from a parsed .eml header and
    ''' otherwise stays empty.
    ''' </summary>
    Public ReadOnly Property Subject As String
        Get
            If mMailItem IsNot Nothing Then
                Return mMailItem.Subject
            Else
                Return mSubject
            End If
        End Get
    End Property

    Public Sub New(ByVal idx As Integer, ByVal emlPath As String)
        Try
            mIndex = idx
            mFilename = Path.GetFileName(emlPath)
            ' The whole file is read into memory first; the header pass below opens the same path
            ' again with its own reader.
            mFileStream = New MemoryStream(File.ReadAllBytes(emlPath))

            ' First parse email headers 
            Dim headerLines As List(Of String) = New List(Of String)()
            Using sr As StreamReader = New StreamReader(emlPath)
                Dim line As String = sr.ReadLine()

                ' Stops at the first empty line, which is the boundary between header and body, or
                ' at end of file, so body text is never scanned.
                While line IsNot Nothing AndAlso line.Length > 0
                    If (line.StartsWith(" ") OrElse line.StartsWith(vbTab)) AndAlso headerLines.Count > 0 Then
                        ' This is a continuation of the previous line
                        headerLines(headerLines.Count - 1) += " " + line.Trim()
                    Else
                        headerLines.Add(line)
                    End If

                    line = sr.ReadLine()
                End While
            End Using

            For Each headerLine As String In headerLines
                ' The lowercased copy is used only to match header names without regard to case;
                ' the pattern still runs on the original line.
                Dim hdrLC As String = headerLine.ToLower()

                If hdrLC.StartsWith("from:") OrElse hdrLC.StartsWith("to:") OrElse hdrLC.StartsWith("cc:") Then
                    ' Parse and add email addresses for this line 
                    For Each mch As Match In System.Text.RegularExpressions.Regex.Matches(headerLine, "[A-Za-z0-9._%+\-]+@[A-Za-z0-9.\-]+\.[A-Za-z]{2,}")
                        Dim emlcode As String = mch.Value.ToLower()
                        Dim foundit As Boolean = False

                        ' Linear duplicate check by exact string. It works across header lines
                        ' because every address in this constructor was lowercased first.
                        For Each e As EmailAddress In mAddresses
                            If e.Email = emlcode Then
                                foundit = True
                                Exit For
                            End If
                        Next

                        If Not foundit Then
                            Dim newe As New EmailAddress()
                            newe.Email = emlcode
                            mAddresses.Add(newe)
                        End If
                    Next
                ElseIf hdrLC.StartsWith("subject:") Then
                    ' Keeps everything after the header name, trimmed; if several Subject lines
                    ' appear, the last one wins.
                    mSubject = headerLine.Substring("subject:".Length).Trim()
                End If
            Next
        Catch ex As Exception
            ' Any exception, such as a missing file from ReadAllBytes, ends parsing early; the
            ' object is still created with the fields set so far.
            MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    Public Sub New(ByVal idx As Integer, mi As Microsoft.Office.Interop.Outlook.MailItem)
        Try
            mIndex = idx
            mMailItem = mi

            For Each oRecipient As Microsoft.Office.Interop.Outlook.Recipient In mMailItem.Recipients
                ' Recipient addresses are stored as returned, without lowercasing, and compared by
                ' exact string with the list.
                Dim emlcode As String = oRecipient.PropertyAccessor.GetProperty(PR_SMTP_ADDRESS)
                Dim foundit As Boolean = False

                For Each e As EmailAddress In mAddresses
                    If e.Email = emlcode Then
                        foundit = True
                        Exit For
                    End If
                Next

                If Not foundit Then
                    Dim newe As New EmailAddress()
                    newe.Email = emlcode
                    mAddresses.Add(newe)
                End If
            Next

            Dim emlsend As String = ""

            ' A failure while reading SenderEmailAddress is ignored so that the Sender fallback
            ' below can run.
            Try
                emlsend = mMailItem.SenderEmailAddress
            Catch ex As Exception

            End Try

            If emlsend = "" Then
                ' Fallback for when the first read failed or gave an empty string; an exception
                ' here goes to the outer handler and the sender is skipped.
                emlsend = mMailItem.Sender.Address
            End If

            If emlsend <> "" Then
                ' Unlike the recipients, the sender is lowercased before the duplicate check and
                ' before it is stored.
                Dim lcsend As String = emlsend.ToLower()
                Dim foundit As Boolean = False

                For Each e As EmailAddress In mAddresses
                    If e.Email = lcsend Then
                        foundit = True
                        Exit For
                    End If
                Next

                If Not foundit Then
                    Dim newe As New EmailAddress()
                    newe.Email = lcsend
                    mAddresses.Add(newe)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        End Try
    End Sub
End Class
