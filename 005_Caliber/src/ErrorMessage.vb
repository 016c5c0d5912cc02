''' <summary>One error collected while a job runs (its kind and text), listed to the user when the job ends.</summary>
Public Class ErrorMessage
    Public Property ErrorType As AlmeVo.Enums.ErrorMessageTypes
    Public Property Message As String = ""
End Class
