''' <summary>
''' The functional areas forms log their timings under, by form (frmProblem: the maintenance
''' problem opened from the maintenance viewer).
''' </summary>
Public NotInheritable Class BaseObjectNames
    Public Const frmMaintProblem As String = "Toolboxes.Maintenance Viewer.Maintenance Problem"
End Class
