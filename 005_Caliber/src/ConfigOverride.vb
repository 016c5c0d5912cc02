Imports Newtonsoft.Json

Public Class ConfigOverride
    ' MUST NOT replace MainFormOverride.vb
    ' MUST have settings ABLE to overrule MainFormOverride.vb
    ' Mostly Remote config used for security purposes and quick fixes
    ' If Caliber has a NON-SECURITY specific demand, this isn't the place for it.

    <JsonProperty("auto-update")>
    Public Property AutoUpdate As Boolean = True

    ''' <summary>
    ''' Json.NET leaves a property at its initializer when its key is absent, so these defaults
    ''' apply to any missing setting.
    ''' </summary>
    <JsonProperty("single-instance")>
    Public Property SingleInstance As Boolean = True

    <JsonProperty("suitemanager-url")>
    Public Property SuiteManagerUrl As String = "https://suite.example/"

    <JsonProperty("suitemanager-sso-url-ending")>
    Public Property SuiteManagerSSOUrlEnding As String = "/metrics"

    <JsonProperty("show-clear-cache")>
    Public Property ShowClearCache As Boolean = False

    ''' <summary>
    ''' There is no As clause, so this is typed Object. Without JsonProperty it is matched by its
    ''' own property name, as is SystemInformationFields.
    ''' </summary>
    Public Property RefreshTokenRelativeUri = "api/Users/RefreshAccess"

    <JsonProperty("use-garbage-collector")>
    Public Property UseGarbageCollector As Integer = 0

    <JsonProperty("use-interop-excel-reader")>
    Public Property UseInteropExcelReader As Boolean = False

    Public Property SystemInformationFields As String = String.Empty
End Class
