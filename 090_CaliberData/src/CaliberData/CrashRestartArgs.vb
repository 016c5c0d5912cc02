Imports System.Collections.Generic
Imports System.Globalization

Namespace CaliberData
''' <summary>
''' Encodes and decodes the internal crash-restart command-line argument, which lets a
''' freshly-started process identify the predecessor process that just crashed.
''' </summary>
Public NotInheritable Class CrashRestartArgs

    Public Const Switch As String = "/restartedAfterCrash:"

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Builds the switch string for a relaunch command line, carrying the predecessor
    ''' process identifier.
    ''' </summary>
    Public Shared Function Build(ByVal predecessorPid As Integer) As String
        ' Invariant culture keeps the number free of group separators, so 1234 becomes
        ' "/restartedAfterCrash:1234".
        Return Switch & predecessorPid.ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Extracts the predecessor process identifier from a command line, returning 0 when no
    ''' crash-restart switch (or a validly-encoded value) is present so ordinary launches are
    ''' unaffected.
    ''' </summary>
    Public Shared Function Parse(ByVal commandLineArgs As IEnumerable(Of String)) As Integer
        If commandLineArgs Is Nothing Then Return 0
        For Each arg As String In commandLineArgs
            If String.IsNullOrEmpty(arg) Then Continue For
            Dim value As String = arg.Trim()
            ' The switch prefix is matched case-insensitively after trimming the argument.
            If Not value.StartsWith(Switch, StringComparison.OrdinalIgnoreCase) Then Continue For

            Dim number As Integer
            ' NumberStyles.None rejects signs, spaces and separators. Zero, negative and
            ' overflowing values all give 0.
            If Integer.TryParse(value.Substring(Switch.Length), NumberStyles.None, CultureInfo.InvariantCulture, number) AndAlso number > 0 Then
                Return number
            End If
            ' Only the first argument that carries the switch is examined. If its value is bad,
            ' the result is 0 without checking later arguments.
            Return 0
        Next
        Return 0
    End Function

End Class
End Namespace
