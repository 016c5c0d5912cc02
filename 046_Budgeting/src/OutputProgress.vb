''' <summary>
''' How far the budget's printout has got, in percent: the export loop sets it and the progress
''' window (frmGeneratingOutput) shows it.
''' </summary>
Public Module OutputProgress
    Public gOutputValue As Integer
End Module
