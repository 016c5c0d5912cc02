''' <summary>
''' Builds a balance-sheet report on ReportBase, handing the connection parameters and the
''' BalanceSheet report type to the base constructor and exposing a fixed report name string.
''' </summary>
Public Class BankBalanceSummaryByCostCenter
    Inherits CommonClasses.ReportBase
    Public Sub New(_cp As CaliberData.ConnectionParameters)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.BalanceSheet)
    End Sub

    Public Overrides ReadOnly Property ReportName As String
        Get
            Return "BankBalanceSummaryByCostCenter"
        End Get
    End Property

    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean

    End Function

    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean

    End Function


End Class
