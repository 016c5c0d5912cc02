' The completion delegate of the Alliance daily-reconciliation web reference (Reference.vb).
Namespace AllianceAutoRecService
    Public Delegate Sub GetDailyReconciliationCompletedEventHandler(ByVal sender As Object, ByVal e As GetDailyReconciliationCompletedEventArgs)
End Namespace
