' Pairs a parameter name with a value for an alert execution; both are set by the constructor and
' can be replaced later through the properties.
Imports Serilog

Public Class AlertExecuteParameter
    Private mAlertParamName As String = ""
    ''' <summary>
    ''' Typed as Object so any value, including Nothing, can be carried; consumers must cast it.
    ''' </summary>
    Private mAlertParamVal As Object = Nothing

    Public Sub New(sName As String, oVal As Object)
        mAlertParamName = sName
        mAlertParamVal = oVal
    End Sub

    Public Property ParamName As String
        Get
            Return mAlertParamName
        End Get
        Set(ByVal value As String)
            mAlertParamName = value
        End Set
    End Property

    Public Property ParamValue As Object
        Get
            Return mAlertParamVal
        End Get
        Set(ByVal value As Object)
            mAlertParamVal = value
        End Set
    End Property

End Class
