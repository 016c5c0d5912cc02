' The functional-area names some report builders time their runs under (see LoggingService.MethodTimeLogger).
Namespace Logging
    Public Class LogCategories
        Public Const ReportExecution As String = LoggingService.MethodTimeLogger.cSharedReportGroup
    End Class
End Namespace

Namespace Global.Caliber.[Global]
    Public Class LoggingContext
        Public Const ReportExecution As String = LoggingService.MethodTimeLogger.cSharedReportGroup
    End Class
End Namespace
