Imports System.Collections.Concurrent
Imports System.Runtime.CompilerServices

''' <summary>
''' Runs an asynchronous body for every item of a sequence, with at most maxDegreeOfParallelism
''' items running at once (ChartOfAccounts preloads bank statements this way).
''' </summary>
Public Module ForEachAsyncExtension

    <Extension()>
    Public Function ForEachAsync(Of T)(source As IEnumerable(Of T), maxDegreeOfParallelism As Integer, body As Func(Of T, Task)) As Task
        Return Task.WhenAll(Partitioner.Create(source).GetPartitions(Math.Max(1, maxDegreeOfParallelism)).Select(
            Function(partition) Task.Run(Async Function()
                                             Using partition
                                                 While partition.MoveNext()
                                                     Await body(partition.Current)
                                                 End While
                                             End Using
                                         End Function)))
    End Function

End Module
