' The settings the callers name when they build a grid report: the page's orientation and the
' key-data and sub-setting choices of the billing entry grid. The report does not read them.
Partial Public Class DataGridReport

    ''' <summary>The client's report for a grid that is not a WinForms DataGridView (a DJDataGridView or GridControl).</summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal dg As Object, ByVal sReportTitle As String, ByVal reportSecondLine As String, ByVal iClientID As Integer)
        Me.New(_cp, dg, sReportTitle, reportSecondLine, 0, iClientID)
    End Sub

    Public Enum PageLayout
        Portrait = 0
        Landscape = 1
    End Enum

    Public Enum enuKeyDataFormat
        BillingEntry = 0
    End Enum

    Public Enum enuSubSetting
        BillingEntry = 0
    End Enum

End Class
