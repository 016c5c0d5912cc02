' Wraps HTML that is already built. The constructor stores the given title and markup, and both
' run methods only log their timing and return True, so mHTML stays exactly what the caller passed
' in.
Imports AlmeVo
Imports CommonClasses
Imports CaliberData

Public Class BasicHTMLReport
  Inherits ReportBase
  ''' <summary>
  ''' Falls back to a fixed name when the title is empty. Otherwise it returns the title passed
  ''' through Functions.FilterFilename.
  ''' </summary>
  Public Overrides ReadOnly Property ReportName() As String
    Get
      If Me.ReportTitle = "" Then
        Return "BasicHTMLReport"
      Else
        Return Functions.FilterFilename(Me.ReportTitle)
      End If
    End Get
  End Property
  Public Sub New(ByVal _cp As ConnectionParameters, ByVal sReportName As String, ByVal sHTML As String)
    ' The report type is fixed to Program_Errors whatever the content.
    MyBase.New(_cp, AlmeVo.Enums.ReportTypes.Program_Errors)
    Me.ReportTitle = sReportName
    mHTML = sHTML
  End Sub

  ''' <summary>
  ''' Neither run method fetches or renders anything, and the Finally block still logs elapsed time.
  ''' </summary>
  Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
    Const loggingKey = "Shared.Report Execution"
    Dim method As System.Reflection.MethodBase = GetType(BasicHTMLReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()})
    LoggingService.MethodTimeLogger.Enter(method, loggingKey, True)
    Dim sw = Stopwatch.StartNew()

    Try
      'nothing to do
      Return True
    Catch fault As Exception
      LoggingService.MethodTimeLogger.Fault(method, fault)
      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, loggingKey)
    End Try
  End Function

  Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
    Const loggingKey = "Shared.Report Execution"
    Dim method As System.Reflection.MethodBase = GetType(BasicHTMLReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()})
    LoggingService.MethodTimeLogger.Enter(method, loggingKey, True)
    Dim sw = Stopwatch.StartNew()

    Try
      'nothing to do
      Return True
    Catch fault As Exception
      LoggingService.MethodTimeLogger.Fault(method, fault)
      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, loggingKey)
    End Try
  End Function

End Class
