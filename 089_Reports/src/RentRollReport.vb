''' <summary>
''' The rent roll of a whole client as of a date: the cost-centre rent roll's layout, billing shares
''' and user report definition, in one section holding all the client's units.
''' </summary>
Public Class RentRollReport : Inherits RentRollReportCC

  Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal eClientMainModule As AlmeVo.Enums.CaliberMainModules, ByVal sReportName As String, ByVal sClientName As String, ByVal dAsOfDate As Date)
    MyBase.New(_cp, iClientID, eClientMainModule, sReportName, sClientName, dAsOfDate, Nothing, AlmeVo.Enums.ReportTypes.RentRollReport)
  End Sub

  Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal eClientMainModule As AlmeVo.Enums.CaliberMainModules, ByVal sReportName As String, ByVal sClientName As String, ByVal dAsOfDate As Date, ByVal uURD As UserReportDefinition)
    MyBase.New(_cp, iClientID, eClientMainModule, sReportName, sClientName, dAsOfDate, uURD, AlmeVo.Enums.ReportTypes.RentRollReport)
  End Sub

  Public Overrides ReadOnly Property ReportName() As String
    Get
      Return "RentRollReport"
    End Get
  End Property

End Class
