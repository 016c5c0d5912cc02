''' <summary>
''' Match for one printed document of the maintenance bulk print (frmDXMaintenanceViewer): Exists is
''' the predicate that finds the action link already made for the same maintenance problem, so that
''' problem's further documents join that link instead of getting a second action.
''' </summary>
Public Class lp
    Private ReadOnly mJob As CaliberPrinting.PrintDocument

    Public Sub New(ByVal job As CaliberPrinting.PrintDocument)
        mJob = job
    End Sub

    ''' <summary>True when the helper links the same maintenance problem as this document's job.</summary>
    Public Function Exists(ByVal helper As ActionLinkBulkPrintHelper) As Boolean
        Return helper.ItemType = Enums.ObjectTypes.MaintenanceProblem AndAlso helper.ItemID = mJob.Job.ID
    End Function
End Class
