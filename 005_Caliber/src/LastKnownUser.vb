' Records the most recent sign-in in a JSON file in the current user's application data folder.
' Save builds a record from its arguments plus the current UTC time and the machine name, then
' overwrites the file; Load reads it back. Both catch every exception, so callers only ever see
' Nothing or False, never an error.
Imports System.IO
Imports Newtonsoft.Json

Public Class LastKnownUser
    ''' <summary>
    ''' Each JsonProperty attribute fixes the key written to the file, so renaming a property leaves
    ''' the JSON unchanged. Keys missing from a file keep the defaults set here on Load.
    ''' </summary>
    <JsonProperty("user-name")>
    Public Property UserName As String = String.Empty
    <JsonProperty("user-type")>
    Public Property UserType As String = String.Empty
    <JsonProperty("user-id")>
    Public Property UserId As Integer
    <JsonProperty("mgmt-co-id")>
    Public Property MgmtCoId As Integer
    <JsonProperty("mgmt-co-name")>
    Public Property MgmtCoName As String = String.Empty
    <JsonProperty("customer-id")>
    Public Property CustomerId As Integer
    <JsonProperty("last-login-utc")>
    Public Property LastLoginUtc As DateTime = DateTime.MinValue
    <JsonProperty("last-architecture")>
    Public Property LastArchitecture As String = String.Empty
    <JsonProperty("last-version")>
    Public Property LastVersion As String = String.Empty
    <JsonProperty("last-machine-name")>
    Public Property LastMachineName As String = String.Empty

    Private Shared ReadOnly Property FilePath As String
        Get
            Return Path.Combine(
            Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData),
            "Caliber",
            "last-user.json"
        )
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when the file is absent, unreadable or not valid JSON; a file holding only
    ''' null also gives Nothing.
    ''' </summary>
    Public Shared Function Load() As LastKnownUser
        Try
            If Not File.Exists(FilePath) Then
                Return Nothing
            End If

            Dim json As String = File.ReadAllText(FilePath)
            Return JsonConvert.DeserializeObject(Of LastKnownUser)(json)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Shared Function Save(userName As String, userType As String, userId As Integer, mgmtCoId As Integer, mgmtCoName As String, customerId As Integer, architecture As String, version As String) As Boolean
        Try
            ' Null string arguments are stored as empty strings, so a saved record never holds
            ' null text.
            Dim lastKnownUser As New LastKnownUser() With {
            .UserName = If(userName, String.Empty),
            .UserType = If(userType, String.Empty),
            .UserId = userId,
            .MgmtCoId = mgmtCoId,
            .MgmtCoName = If(mgmtCoName, String.Empty),
            .CustomerId = customerId,
            .LastLoginUtc = DateTime.UtcNow,
            .LastArchitecture = If(architecture, String.Empty),
            .LastVersion = If(version, String.Empty),
            .LastMachineName = SafeMachineName()
        }

            ' Creates the folder when needed and does nothing if it exists; WriteAllText then
            ' replaces any earlier file.
            Directory.CreateDirectory(Path.GetDirectoryName(FilePath))
            File.WriteAllText(FilePath, JsonConvert.SerializeObject(lastKnownUser, Formatting.Indented))
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Environment.MachineName can throw, so a failure becomes an empty name instead of making the
    ''' whole save return False.
    ''' </summary>
    Private Shared Function SafeMachineName() As String
        Try
            Return Environment.MachineName
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function
End Class
