''' <summary>
''' What DelinquencyProcessing.ProcessClient reads and returns for one client of a delinquency run:
''' the run's client list and count, the shared data set and the run's settings in; the client's
''' delinquency units, Success and ErrMsg out.
''' </summary>
Friend Class ClientProcessingRequiredData
    Public Property ArClientIds As List(Of Integer)
    Public Property ClientCount As Integer
    Public Property Success As Boolean
    Public Property ErrMsg As String = ""
    Public Property Dt As DataSet
    Public Property IntClientID As Integer
    Public Property ClientDelinquencyProcess As Delinquency.ClientDelinquencyUnits

    Public Property Processes As ArrayList
    Public Property PostingDate As Date
    Public Property LateFeeDate As Date
    Public Property SelectedStages As ArrayList
    Public Property RunInterest As Boolean
    Public Property IncludedTAccts As List(Of Integer)
    Public Property IncludePriorOwners As Boolean
End Class
