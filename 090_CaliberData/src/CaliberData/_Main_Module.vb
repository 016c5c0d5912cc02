' Keeps a list of connection settings and persists it as one encrypted file, mcs.xml, under
' gUserSettingsPath. Add, Remove and Insert each rewrite the whole file through Save unless Load
' is running. Load sets bIsLoading so that rebuilding the list from disk does not write it back
' item by item. Save serializes every entry into an XML document, encrypts it with AES and stores
' the Base64 text. Load reads that text, tries the older hex-based scheme first, falls back to the
' newer one, and parses the elements back into ConnectionSettings objects; both give any entry
' with ID 0 the lowest free ID below 1000.
Option Strict Off
Option Explicit On

Imports AlmeVo

Namespace CaliberData
Public Class ConnectionSettingsCollection
    Inherits CollectionBase
    ''' <summary>
    ''' True only while Load runs; Add, Remove and Insert check it so that reloading the list does
    ''' not trigger a Save for each entry.
    ''' </summary>
    Private bIsLoading As Boolean = False
    ''' <summary>
    ''' Its UTF-8 bytes are the key for the newer scheme, used by Save to encrypt and by
    ''' TryNewDecrypt to decrypt, so both must see the same value or saved files stop loading.
    ''' </summary>
    Private mPrivateKey As String = "<PRIVATE-KEY-PLACEHOLDER>"

    Default Public Property Setting(ByVal index As Integer) As ConnectionSettings
        Get
            ' Reads from the underlying CollectionBase list, so an index outside 0 to Count - 1
            ' raises an exception.
            Return List(index)
        End Get
        Set(value As ConnectionSettings)

        End Set
    End Property

    Public Sub Add(ByVal s As ConnectionSettings)
        List.Add(s)
        ' Each change rewrites the whole file at once, so adding n entries outside Load costs n
        ' full saves.
        If Not bIsLoading Then Save()
    End Sub

    Public Sub Remove(ByVal s As ConnectionSettings)
        List.Remove(s)
        If Not bIsLoading Then Save()
    End Sub

    Public Sub Insert(ByVal idx As Integer, ByRef cs As ConnectionSettings)
        List.Insert(idx, cs)
        If Not bIsLoading Then Save()
    End Sub

    Public Sub Save()
        Dim xDoc As New Xml.XmlDocument ' dom doc var

        ' dom root node
        Dim xParent As Xml.XmlElement
        Dim xChild As Xml.XmlNode
        Dim xValue As Xml.XmlNode
        xParent = xDoc.CreateElement("ConnectionSettings")
        xDoc.AppendChild(xParent)

        ' dom prolog
        xDoc.InsertBefore(xDoc.CreateXmlDeclaration("1.0", "utf-8", String.Empty), xDoc.DocumentElement)

        Dim connection As ConnectionSettings
        Dim i As Integer

        ' Every entry is rebuilt from the in-memory list; the file is replaced, never merged with
        ' what is already on disk.
        For i = 0 To List.Count - 1

            connection = CType(List(i), ConnectionSettings)
            xChild = xDoc.CreateNode(Xml.XmlNodeType.Element, "Connection", "")
            xParent.AppendChild(xChild)
            xValue = xDoc.CreateNode(Xml.XmlNodeType.Element, "DisplayName", "")
            ' InnerXml parses its value as markup, so a bare ampersand would make the assignment
            ' throw; replacing it with "and" keeps the name loadable but changes the stored text.
            xValue.InnerXml = connection.DisplayName.Replace("&", "and")
            xChild.AppendChild(xValue)

            ' An ID of 0 means unassigned. The loop tries 1, 2, 3 and so on and takes the first
            ' value no entry holds, e.g. with IDs 1, 2 and 4 in use it picks 3. If 1 to 999 are
            ' all taken the loop ends and the ID stays 0. The chosen ID is set on the object as
            ' well as written to the file.
            If connection.ID = 0 Then
                Dim nID As Integer = 1

                Dim bIDFound As Boolean = False
                Do
                    bIDFound = False
                    For Each tcn As ConnectionSettings In List
                        If tcn.ID = nID Then
                            bIDFound = True
                            Exit For
                        End If
                    Next
                    If Not bIDFound Then
                        connection.ID = nID
                        Exit Do
                    End If
                    nID = nID + 1
                Loop Until (nID >= 1000)
            End If

            xValue = xDoc.CreateNode(Xml.XmlNodeType.Element, "ID", "")
            xValue.InnerXml = connection.ID
            xChild.AppendChild(xValue)

            xValue = xDoc.CreateNode(Xml.XmlNodeType.Element, "DBConnString", "")
            ' InnerText escapes characters such as & and <, so connection strings and other
            ' free-text fields round-trip unchanged, whereas fields set through InnerXml must
            ' already be valid markup.
            xValue.InnerText = connection.ConnectionString
            xChild.AppendChild(xValue)

            xValue = xDoc.CreateNode(Xml.XmlNodeType.Element, "WSServer", "")
            xValue.InnerText = connection.WSServer
            xChild.AppendChild(xValue)

            xValue = xDoc.CreateNode(Xml.XmlNodeType.Element, "WSPort", "")
            xValue.InnerXml = connection.WSPort
            xChild.AppendChild(xValue)

            xValue = xDoc.CreateNode(Xml.XmlNodeType.Element, "WSVirtualDir", "")
            xValue.InnerXml = connection.WSVirtualDir
            xChild.AppendChild(xValue)

            xValue = xDoc.CreateNode(Xml.XmlNodeType.Element, "WSSecure", "")
            xValue.InnerXml = connection.SecureServer
            xChild.AppendChild(xValue)

            xValue = xDoc.CreateNode(Xml.XmlNodeType.Element, "ConnectionType", "")
            xValue.InnerXml = connection.ConnectionType
            xChild.AppendChild(xValue)

            xValue = xDoc.CreateNode(Xml.XmlNodeType.Element, "IsDefault", "")
            xValue.InnerXml = connection.IsDefault
            xChild.AppendChild(xValue)

            xValue = xDoc.CreateNode(Xml.XmlNodeType.Element, "IsTesting", "")
            xValue.InnerXml = connection.IsTesting
            xChild.AppendChild(xValue)

            ' Credential elements are written only when credentials exist; Load recreates the
            ' credential object only if at least one of these elements is present.
            If connection.UserNetworkCredentials IsNot Nothing Then
                xValue = xDoc.CreateNode(Xml.XmlNodeType.Element, "NCDomain", "")
                xValue.InnerXml = connection.UserNetworkCredentials.Domain
                xChild.AppendChild(xValue)

                xValue = xDoc.CreateNode(Xml.XmlNodeType.Element, "NCUserName", "")
                xValue.InnerXml = connection.UserNetworkCredentials.UserName
                xChild.AppendChild(xValue)

                xValue = xDoc.CreateNode(Xml.XmlNodeType.Element, "NCPassword", "")
                xValue.InnerText = connection.UserNetworkCredentials.Password
                xChild.AppendChild(xValue)
            End If

            xValue = xDoc.CreateNode(Xml.XmlNodeType.Element, "BinaryServer", "")
            xValue.InnerText = connection.BinaryServer
            xChild.AppendChild(xValue)
            xValue = xDoc.CreateNode(Xml.XmlNodeType.Element, "BinaryServerPort", "")
            xValue.InnerXml = connection.BinaryServerPort
            xChild.AppendChild(xValue)
        Next i

        ' Creates the folder on first save so the FileStream below does not fail on a missing
        ' directory.
        If Not IO.Directory.Exists(gUserSettingsPath) Then IO.Directory.CreateDirectory(gUserSettingsPath)

        ' The whole XML text, declaration included, is encrypted as one block and stored as
        ' Base64, so the file on disk is not readable XML.
        Dim strDataToEncrypt As String = xDoc.InnerXml.Trim()
        Dim newEncrypt As New SharedObjects.AESProtectedEncryption
        Dim encKey As Byte() = System.Text.Encoding.UTF8.GetBytes(mPrivateKey)
        Dim aes256BytesBase64 As String = Convert.ToBase64String(newEncrypt.EncryptAES(strDataToEncrypt, encKey, True))

        ' FileMode.Create truncates any existing file, so a shorter new payload leaves no trailing
        ' bytes from the old one.
        Dim fs As New System.IO.FileStream(gUserSettingsPath & "\mcs.xml", IO.FileMode.Create, IO.FileAccess.ReadWrite)
        Dim sw As New System.IO.StreamWriter(fs)
        sw.Write(aes256BytesBase64)

        sw.Flush()
        fs.Flush()
        sw.Close()
        fs.Close()

        sw.Dispose()
        fs.Dispose()
    End Sub

    ''' <summary>
    ''' Must be able to decrypt the older deprecated encryption schemes. sym.Data.AutoDecrypt does not handle this
    ''' </summary>
    Private Function TryOldDecrypt(ByVal dataToDecrypt As String) As String
        ' Treats the file content as hex and decrypts it with AES256 keyed by gBrandName. Any
        ' exception yields an empty string, which Load treats as the signal to try the newer
        ' scheme.
        Dim strOut As String
        Try
            Dim symProv As New SharedObjects.Encryption.Symmetric(SharedObjects.Encryption.Symmetric.Provider.AES256, True)
            Dim keyTD As New SharedObjects.Encryption.Data(gBrandName)
            Dim sourceData As New SharedObjects.Encryption.Data

            sourceData.Hex = dataToDecrypt
            strOut = symProv.Decrypt(sourceData, keyTD).Text
        Catch ex As Exception
            strOut = String.Empty
        End Try
        Return strOut
    End Function

    ''' <summary>
    ''' New encrypt decrypt scheme. Uses AESProtectedEncryption class
    ''' </summary>
    Private Function TryNewDecrypt(ByVal dataToDecryptBase64 As String) As String
        ' Reverses Save: decodes the Base64 text and decrypts it with the key bytes from
        ' mPrivateKey. Malformed Base64 or a failed decryption returns an empty string instead of
        ' throwing.
        Dim strOut As String
        Try
            Dim newDecrypt As New SharedObjects.AESProtectedEncryption
            Dim ivKey As Byte() = System.Text.Encoding.UTF8.GetBytes(mPrivateKey)
            Dim aesKey32BytesBase64 As String = dataToDecryptBase64
            Dim aes256KeyArr() As Byte = Convert.FromBase64String(aesKey32BytesBase64)

            strOut = newDecrypt.DecryptAES(aes256KeyArr, ivKey, True)
        Catch ex As Exception
            strOut = String.Empty
        End Try
        Return strOut
    End Function

    Public Sub Load()
        ' no need to validate pathes/filenames as all validations done
        bIsLoading = True
        Dim cs As ConnectionSettings
        ' Clearing before reading means a missing or unreadable file leaves the collection empty
        ' rather than holding stale entries.
        List.Clear()
        Dim xRoot As Xml.XmlElement
        Dim xUserSettings As Xml.XmlNodeList
        Dim xUserSettingsChild As Xml.XmlNodeList
        Dim xUserSetting As Xml.XmlNode
        Dim xValue As Xml.XmlNode

        Dim fs As System.IO.FileStream = Nothing
        Dim sr As System.IO.StreamReader = Nothing
        Try
            ' load root node
            If System.IO.File.Exists(gUserSettingsPath & "\mcs.xml") Then

                fs = New System.IO.FileStream(gUserSettingsPath & "\mcs.xml", IO.FileMode.Open, IO.FileAccess.Read)
                sr = New System.IO.StreamReader(fs)

                Dim xmlStr = sr.ReadToEnd()
                ' Old scheme first, new scheme second; a file written by Save is read by
                ' TryNewDecrypt whenever TryOldDecrypt returns empty. If both return empty,
                ' LoadXml throws and the outer Catch ends the load silently with whatever entries
                ' were already added.
                Dim decryptedStr As String = TryOldDecrypt(xmlStr)
                If String.IsNullOrEmpty(decryptedStr) Then decryptedStr = TryNewDecrypt(xmlStr)

                Dim xmlDoc As New Xml.XmlDocument
                xmlDoc.LoadXml(decryptedStr)

                xRoot = xmlDoc.DocumentElement
                xUserSettings = xRoot.ChildNodes
                For Each xUserSetting In xUserSettings
                    cs = New ConnectionSettings
                    xUserSettingsChild = xUserSetting.ChildNodes
                    For Each xValue In xUserSettingsChild

                        ' Element names are trimmed and lowercased, so matching ignores case;
                        ' unrecognised elements are skipped, and missing ones leave whatever value
                        ' a new ConnectionSettings starts with.
                        Select Case xValue.Name.Trim.ToLower
                            Case "displayname" : cs.DisplayName = xNullFunctions.sNull(xValue.InnerXml, 0, True)
                            Case "id" : cs.ID = xNullFunctions.iNull(xValue.InnerXml, 0, True)
                            Case "dbconnstring" : cs.ConnectionString = xNullFunctions.sNull(xValue.InnerText, 0, True)
                            Case "wsserver" : cs.WSServer = xNullFunctions.sNull(xValue.InnerText, 0, True)
                            Case "wsport" : cs.WSPort = xNullFunctions.sNull(xValue.InnerXml, 0, True)
                            Case "wsvirtualdir" : cs.WSVirtualDir = xNullFunctions.sNull(xValue.InnerXml, 0, True)
                            Case "wssecure" : cs.SecureServer = xNullFunctions.bNull(xValue.InnerXml, 0, True)
                            Case "binaryserver" : cs.BinaryServer = xNullFunctions.sNull(xValue.InnerText, 0, True)
                            Case "binaryserverport" : cs.BinaryServerPort = xNullFunctions.iNull(xValue.InnerXml, 0, True)
                            ' Save writes the enum as its numeric value, which is parsed to
                            ' Integer here and cast back to ConnectionTypes.
                            Case "connectiontype" : cs.ConnectionType = CType(CInt(xNullFunctions.iNull(xValue.InnerXml, 0, True)), Enums.ConnectionTypes)
                            ' NetCredentials creates the credential object on first use, so any
                            ' one of the three NC elements is enough to give the entry
                            ' credentials.
                            Case "ncdomain" : NetCredentials(cs).Domain = xNullFunctions.sNull(xValue.InnerXml, 0, True)
                            Case "ncusername" : NetCredentials(cs).UserName = xNullFunctions.sNull(xValue.InnerXml, 0, True)
                            Case "ncpassword" : NetCredentials(cs).Password = xNullFunctions.sNull(xValue.InnerText, 0, True)
                            Case "isdefault" : cs.IsDefault = xNullFunctions.bNull(xValue.InnerXml, 0, True)
                            Case "istesting" : cs.IsTesting = xNullFunctions.bNull(xValue.InnerXml, 0, True)
                        End Select
                    Next xValue
                    ' The setter copies the loaded credentials into the fields that the setting's own Save writes.
                    If cs.UserNetworkCredentials IsNot Nothing Then cs.UserNetworkCredentials = cs.UserNetworkCredentials

                    ' bIsLoading is True here, so Add only appends and does not save.
                    Add(cs)
                Next xUserSetting
                ' This runs as a second pass after every entry is read, so IDs stored later in the
                ' file are already in the list and are not handed out twice. It uses the same
                ' lowest-free-ID search as Save, from 1 to 999. IDs assigned here reach disk only
                ' on the next Save.
                For Each tcs As ConnectionSettings In List
                    If tcs.ID = 0 Then
                        Dim iID As Integer = 1

                        Dim bIDFound As Boolean = False
                        Do
                            bIDFound = False
                            For Each tcn As ConnectionSettings In List
                                If tcn.ID = iID Then
                                    bIDFound = True
                                    Exit For
                                End If
                            Next
                            If Not bIDFound Then
                                tcs.ID = iID
                                Exit Do
                            End If
                            iID = iID + 1
                        Loop Until (iID >= 1000)
                    End If

                Next
            End If

        Catch ex As Exception
        Finally
            ' Each stream is closed in its own Try so that a failure closing one does not stop the
            ' other from being released.
            Try
                '''' Force file and reader object cleanup due to secondhand Isolated Storage file and stream objects not releasing explicit file locks
                If fs IsNot Nothing Then
                    fs.Flush()
                    fs.Close()
                    fs.Dispose()
                End If
            Catch ex As Exception

            End Try
            Try
                If sr IsNot Nothing Then
                    '''' Force writer and file and reader object cleanup due to secondhand Isolated Storage file and stream objects not releasing explicit file locks
                    sr.Close()
                    sr.Dispose()
                End If
            Catch ex As Exception

            End Try


        End Try
        ' Reached after success and after a swallowed exception alike, so later Add, Remove and
        ' Insert calls save again.
        bIsLoading = False
    End Sub

    ''' <summary>
    ''' Returns the entry's credential object, first creating an empty one if it has none, so Load
    ''' can fill the fields one element at a time.
    ''' </summary>
    Private Function NetCredentials(ByVal cs As ConnectionSettings) As System.Net.NetworkCredential
        If cs.UserNetworkCredentials Is Nothing Then cs.UserNetworkCredentials = New System.Net.NetworkCredential
        Return cs.UserNetworkCredentials
    End Function

    Public Sub Sort()
        Dim oSorter As New ConnectionSettingsSorter
        ' Sorts InnerList directly, so the order changes only in memory; nothing is written until
        ' the next Add, Remove, Insert or explicit Save.
        InnerList.Sort(oSorter)
    End Sub
End Class

Public Class ConnectionSettingsSorter
    Implements IComparer

    ' Sort in ascending order.

    Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
                 Implements IComparer.Compare

        ' Orders by DisplayName using Visual Basic string comparison operators. Equal names return
        ' 0, and ArrayList.Sort is not stable, so entries with the same name may end up in either
        ' order.
        If CType(x, ConnectionSettings).DisplayName > _
                         CType(y, ConnectionSettings).DisplayName Then
            Return 1
        ElseIf CType(x, ConnectionSettings).DisplayName < _
                            CType(y, ConnectionSettings).DisplayName Then
            Return -1
        Else
            Return 0
        End If
    End Function

End Class
End Namespace
