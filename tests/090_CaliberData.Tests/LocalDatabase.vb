Imports AlmeVo.Enums
Imports Xunit

' The local database the direct connection reaches (stubs/OleDb): started, with the data host's
' tables and the sample data, by db/setup.sh unless CALIBER_PGSQL already names one. Each test class
' that uses it starts from the sample book: a database of its own making is loaded anew for each.
Public Class LocalDatabase
    Public ReadOnly Data As CaliberData.Data
    Private Shared ownDatabase As Boolean

    Public Sub New()
        If ownDatabase OrElse String.IsNullOrEmpty(Environment.GetEnvironmentVariable("CALIBER_PGSQL")) Then
            ownDatabase = True
            Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
            Do Until IO.File.Exists(IO.Path.Combine(dir, "db/setup.sh"))
                dir = IO.Path.GetDirectoryName(dir.TrimEnd("/"c))
            Loop
            Dim p As Process = Process.Start(New ProcessStartInfo("bash", IO.Path.Combine(dir, "db/setup.sh") & " sample") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim line As String = p.StandardOutput.ReadToEnd().Trim()
            p.WaitForExit()
            ' The database made anew ended every connection to the one before: the pooled ones are let go.
            Npgsql.NpgsqlConnection.ClearAllPools()
            Environment.SetEnvironmentVariable("CALIBER_PGSQL", line.Substring(line.IndexOf("'"c) + 1).TrimEnd("'"c))
        End If
        If Not LoggingService.LogService.IsInitialized Then LoggingService.LogService.InitSerilog("test", Function(k) Nothing)
        Data = New CaliberData.Data("Provider=SQLOLEDB;Server=sqlhost.example;Database=CALIBER;UID=caliber;PWD=pw", "http:////wsCaliber.asmx", ConnectionTypes.DirectOnly)
        Dim er As String = ""
        Assert.True(Data.ExecuteSQL("DROP TABLE IF EXISTS test_units; CREATE TABLE test_units (id int, name varchar(40))", er), er)
    End Sub

    ' A result read back with SQL whose values are parameters: the i-th ? takes the i-th value.
    Public Function Read(sql As String, ParamArray values As Object()) As DataTable
        Using cn As New OleDb.OleDbConnection(Data.ConnectionString), cmd As New OleDb.OleDbCommand(sql, cn)
            For Each v As Object In values
                cmd.Parameters.AddWithValue("?", v)
            Next
            cn.Open()
            Dim t As New DataTable
            t.Load(cmd.ExecuteReader())
            Return t
        End Using
    End Function
End Class
