''' <summary>
''' Sorts account numbers by fixed ranges. As written, no number returns True from more than one of
''' the four functions. Many numbers return False from all four, such as 480000–599999,
''' 700000–799999 and 880000–899999. Every function returns False below 100000 and above 979999.
''' </summary>
Public Class PELRAVELSharedFunctions
    ''' <summary>
    ''' True for 100000–119999, 200000–219999, 300000–319999, 400000–479999 and the single account
    ''' 130500.
    ''' </summary>
    Public Shared Function IsOperatingInFlow(ByVal acctNum As Integer) As Boolean
        ' The ElseIf chain splits 100000–979999 into contiguous bands that do not overlap. Each
        ' number in that span matches exactly one branch, so the order of the branches does not
        ' change the result. A number outside the span reaches Else. VB's And evaluates both
        ' comparisons, which here only costs a second test.
        If acctNum >= 100000 And acctNum <= 119999 Then
            Return True
        ElseIf acctNum >= 120000 And acctNum <= 129999 Then
            Return False
        ElseIf acctNum >= 130000 And acctNum <= 130499 Then
            Return False
        ElseIf acctNum = 130500 Then
            ' Reached only when acctNum is exactly 130500. Its neighbours fall in 130000–130499 or
            ' 130501–139999 and return False, so 130499 gives False, 130500 gives True and 130501
            ' gives False.
            Return True
        ElseIf acctNum >= 130501 And acctNum <= 139999 Then
            Return False
        ElseIf acctNum >= 140000 And acctNum <= 140499 Then
            Return False
        ElseIf acctNum = 140500 Then
            ' 140500 is False here but True in IsReserveInflow. When a branch is changed to True
            ' in one function, setting the same branch to False in the other three keeps the
            ' no-overlap rule stated in the class summary.
            Return False
        ElseIf acctNum >= 140501 And acctNum <= 199999 Then
            Return False
        ElseIf acctNum >= 200000 And acctNum <= 219999 Then
            Return True
        ElseIf acctNum >= 220000 And acctNum <= 229999 Then
            Return False
        ElseIf acctNum >= 230000 And acctNum <= 299999 Then
            Return False
        ElseIf acctNum >= 300000 And acctNum <= 319999 Then
            Return True
        ElseIf acctNum >= 320000 And acctNum <= 329999 Then
            Return False
        ElseIf acctNum >= 330000 And acctNum <= 399999 Then
            Return False
        ElseIf acctNum >= 400000 And acctNum <= 479999 Then
            ' The bound 479999 is where the False band 480000–599999 begins. For example, 479999
            ' returns True here, while 480000 returns False from all four functions.
            Return True
        ElseIf acctNum >= 480000 And acctNum <= 599999 Then
            Return False
        ElseIf acctNum >= 600000 And acctNum <= 699999 Then
            Return False
        ElseIf acctNum >= 700000 And acctNum <= 799999 Then
            Return False
        ElseIf acctNum >= 800000 And acctNum <= 879999 Then
            Return False
        ElseIf acctNum >= 880000 And acctNum <= 899999 Then
            Return False
        ElseIf acctNum >= 900000 And acctNum <= 979999 Then
            Return False
        Else
            ' Covers zero, negatives and anything above 979999, such as 980000, which returns
            ' False from every function in the class.
            Return False
        End If
    End Function

    ''' <summary>
    ''' True for 120000–129999, 220000–229999, 320000–329999, 800000–879999 and the single account
    ''' 140500.
    ''' </summary>
    Public Shared Function IsReserveInflow(ByVal acctNum As Integer) As Boolean
        ' Uses the same band layout as IsOperatingInFlow, branch for branch. A boundary change
        ' therefore has to be made in the matching branch of all four functions for their answers
        ' to stay consistent.
        If acctNum >= 100000 And acctNum <= 119999 Then
            Return False
        ElseIf acctNum >= 120000 And acctNum <= 129999 Then
            Return True
        ElseIf acctNum >= 130000 And acctNum <= 130499 Then
            Return False
        ElseIf acctNum = 130500 Then
            Return False
        ElseIf acctNum >= 130501 And acctNum <= 139999 Then
            Return False
        ElseIf acctNum >= 140000 And acctNum <= 140499 Then
            Return False
        ElseIf acctNum = 140500 Then
            ' Example: 140500 skips 140000–140499 and lands here with True, while 140499 and
            ' 140501 both return False.
            Return True
        ElseIf acctNum >= 140501 And acctNum <= 199999 Then
            Return False
        ElseIf acctNum >= 200000 And acctNum <= 219999 Then
            Return False
        ElseIf acctNum >= 220000 And acctNum <= 229999 Then
            Return True
        ElseIf acctNum >= 230000 And acctNum <= 299999 Then
            Return False
        ElseIf acctNum >= 300000 And acctNum <= 319999 Then
            Return False
        ElseIf acctNum >= 320000 And acctNum <= 329999 Then
            Return True
        ElseIf acctNum >= 330000 And acctNum <= 399999 Then
            Return False
        ElseIf acctNum >= 400000 And acctNum <= 479999 Then
            Return False
        ElseIf acctNum >= 480000 And acctNum <= 599999 Then
            Return False
        ElseIf acctNum >= 600000 And acctNum <= 699999 Then
            Return False
        ElseIf acctNum >= 700000 And acctNum <= 799999 Then
            Return False
        ElseIf acctNum >= 800000 And acctNum <= 879999 Then
            ' 800000–879999 is the only True band above 329999 in this function. The band
            ' 880000–899999 just after it is False in all four functions.
            Return True
        ElseIf acctNum >= 880000 And acctNum <= 899999 Then
            Return False
        ElseIf acctNum >= 900000 And acctNum <= 979999 Then
            Return False
        Else
            ' Below 100000 or above 979999 this returns False, matching the other three functions.
            Return False
        End If
    End Function

    ''' <summary>
    ''' True only for 600000–699999.
    ''' </summary>
    Public Shared Function IsOperatingOutflow(ByVal acctNum As Integer) As Boolean
        ' Every branch except the 600000–699999 one returns False, so the result equals that
        ' single range test. The full list of branches is kept, branch for branch, like in the
        ' other functions.
        If acctNum >= 100000 And acctNum <= 119999 Then
            Return False
        ElseIf acctNum >= 120000 And acctNum <= 129999 Then
            Return False
        ElseIf acctNum >= 130000 And acctNum <= 130499 Then
            Return False
        ElseIf acctNum = 130500 Then
            Return False
        ElseIf acctNum >= 130501 And acctNum <= 139999 Then
            Return False
        ElseIf acctNum >= 140000 And acctNum <= 140499 Then
            Return False
        ElseIf acctNum = 140500 Then
            Return False
        ElseIf acctNum >= 140501 And acctNum <= 199999 Then
            Return False
        ElseIf acctNum >= 200000 And acctNum <= 219999 Then
            Return False
        ElseIf acctNum >= 220000 And acctNum <= 229999 Then
            Return False
        ElseIf acctNum >= 230000 And acctNum <= 299999 Then
            Return False
        ElseIf acctNum >= 300000 And acctNum <= 319999 Then
            Return False
        ElseIf acctNum >= 320000 And acctNum <= 329999 Then
            Return False
        ElseIf acctNum >= 330000 And acctNum <= 399999 Then
            Return False
        ElseIf acctNum >= 400000 And acctNum <= 479999 Then
            Return False
        ElseIf acctNum >= 480000 And acctNum <= 599999 Then
            Return False
        ElseIf acctNum >= 600000 And acctNum <= 699999 Then
            ' Example: 650000 passes the earlier tests as False and returns True here. 599999
            ' stops in 480000–599999 and 700000 stops in the next band, and both return False.
            Return True
        ElseIf acctNum >= 700000 And acctNum <= 799999 Then
            Return False
        ElseIf acctNum >= 800000 And acctNum <= 879999 Then
            Return False
        ElseIf acctNum >= 880000 And acctNum <= 899999 Then
            Return False
        ElseIf acctNum >= 900000 And acctNum <= 979999 Then
            Return False
        Else
            ' Zero, a negative number or anything above 979999 returns False.
            Return False
        End If
    End Function

    ''' <summary>
    ''' True only for 900000–979999.
    ''' </summary>
    Public Shared Function IsReserveOutflow(ByVal acctNum As Integer) As Boolean
        ' Like IsOperatingOutflow, only one branch returns True, here the last bounded band
        ' 900000–979999.
        If acctNum >= 100000 And acctNum <= 119999 Then
            Return False
        ElseIf acctNum >= 120000 And acctNum <= 129999 Then
            Return False
        ElseIf acctNum >= 130000 And acctNum <= 130499 Then
            Return False
        ElseIf acctNum = 130500 Then
            Return False
        ElseIf acctNum >= 130501 And acctNum <= 139999 Then
            Return False
        ElseIf acctNum >= 140000 And acctNum <= 140499 Then
            Return False
        ElseIf acctNum = 140500 Then
            Return False
        ElseIf acctNum >= 140501 And acctNum <= 199999 Then
            Return False
        ElseIf acctNum >= 200000 And acctNum <= 219999 Then
            Return False
        ElseIf acctNum >= 220000 And acctNum <= 229999 Then
            Return False
        ElseIf acctNum >= 230000 And acctNum <= 299999 Then
            Return False
        ElseIf acctNum >= 300000 And acctNum <= 319999 Then
            Return False
        ElseIf acctNum >= 320000 And acctNum <= 329999 Then
            Return False
        ElseIf acctNum >= 330000 And acctNum <= 399999 Then
            Return False
        ElseIf acctNum >= 400000 And acctNum <= 479999 Then
            Return False
        ElseIf acctNum >= 480000 And acctNum <= 599999 Then
            Return False
        ElseIf acctNum >= 600000 And acctNum <= 699999 Then
            Return False
        ElseIf acctNum >= 700000 And acctNum <= 799999 Then
            Return False
        ElseIf acctNum >= 800000 And acctNum <= 879999 Then
            Return False
        ElseIf acctNum >= 880000 And acctNum <= 899999 Then
            Return False
        ElseIf acctNum >= 900000 And acctNum <= 979999 Then
            ' Example: 979999 returns True, while 980000 fails this test and falls to Else with
            ' False.
            Return True
        Else
            ' Everything below 100000 or above 979999 ends here as False, the same as in every
            ' other function in the class.
            Return False
        End If
    End Function
End Class
